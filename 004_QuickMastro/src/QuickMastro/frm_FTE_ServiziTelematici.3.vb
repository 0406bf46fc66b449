' Two batch routines work on the table named by string-table entry 70, which BatchRunner opens
' into an alternate work area and cross-references with a secondary and a tertiary area through
' Apollo's sx_ calls. ImportSupplierFiles first saves field 122798 of one query's records as
' pending update queries. It then clears a second query's records, turns each archive record whose
' file name ends with a set suffix into one new record per extracted file, fills codes from the
' other areas, runs LicenseVerifier.RunProcess and writes the saved values back. ReconcileRecords
' takes a code pair from the secondary area for each queried record, writes it into the matching
' tertiary record and reports changed values after closing all areas. Every field call acts on the
' currently selected area, so both routines re-select before each read or write.
Imports System.IO
Imports Apollo
Imports Data
Imports SessionState
Imports Connections
Imports ApolloFormatting

Namespace QuickMastro
Partial Public Class frm_FTE_ServiziTelematici
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in four passes that share l_struct_cicl: snapshot, clear and unzip, fill codes, then
    ''' restore. The restore pass sits inside the block that needs OpenFileWithRetry to succeed, so
    ''' if that open fails the snapshot is never written back.
    ''' </summary>
    Private Sub ImportSupplierFiles()
        Dim bErrore As Boolean = True
        ' Each entry pairs a query that finds one record again (by file name, state, register
        ' number and progressive) with the field 122798 value that record had before this routine
        ' changed anything.
        Dim l_struct_cicl As New List(Of PendingUpdate)
        If BatchRunner.OpenAltFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
            ApolloAPI.sx_Select(CShort(BatchRunner.AltUseStatus))
            Dim sQry As String
            Dim lAB As Long
            Dim lTots As Long
            sQry = Resources2.StringTable.GetString2(1036892)
            lAB = ApolloAPI.sx_Query(sQry)
            lTots = ApolloAPI.sx_QueryRecCount
            If lTots > 0 Then
                Do While ApolloAPI.sx_Eof = 0
                    Dim sIDCODINS As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(122798))
                    Dim sNomeFile As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949428))
                    Dim sStato As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949406))
                    Dim sRegNum As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(490636))
                    Dim sNProg As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(870062)).Trim
                    Dim sTipoArc As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
                    Dim strUpdate As String = ""
                    ' The record's values go into the query text exactly as read, and only the
                    ' progressive is trimmed, so the rebuilt query matches only while those fields
                    ' keep the same content.
                    strUpdate = Resources2.StringTable.GetString2(1036936) & sNomeFile & Resources2.StringTable.GetString2(1036964) & sStato & Resources2.StringTable.GetString2(1037010) & sRegNum & Resources2.StringTable.GetString2(100984)
                    strUpdate = strUpdate & Resources2.StringTable.GetString2(1037050) & sNProg & Resources2.StringTable.GetString2(100984)
                    l_struct_cicl.Add(New PendingUpdate() With {.LookupKey = strUpdate, .RecordId = sIDCODINS})
                    ApolloAPI.sx_Skip(1)
                Loop
            End If
            ' The same query text is used again at the code-filling step, which runs after these
            ' records are deleted and the new ones are appended.
            sQry = Resources2.StringTable.GetString2(1037110)
            lAB = ApolloAPI.sx_Query(sQry)
            lTots = ApolloAPI.sx_QueryRecCount
            Dim lstForniz As New List(Of stcrForniZip)
            If lTots > 0 Then
                Do While ApolloAPI.sx_Eof = 0
                    ApolloAPI.sx_Delete()
                    ApolloAPI.sx_Skip(1)
                Loop
                ' Records are only marked during the loop; the pack afterwards removes them
                ' physically before the archive records are read.
                ApolloAPI.sx_Pack()
            End If
            sQry = Resources2.StringTable.GetString2(1037152)
            lAB = ApolloAPI.sx_Query(sQry)
            lTots = ApolloAPI.sx_QueryRecCount
            If lTots > 0 Then
                Do While ApolloAPI.sx_Eof = 0
                    Dim sCodForniz As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)).Trim
                    Dim sNomeFile As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949428)).Trim
                    Dim sNomeFileCertificato As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949466)).Trim
                    Dim sTipoArc As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949448)).Trim
                    Dim siRec As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(870062)).Trim
                    Dim sRegNum As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(490636)).Trim

                    ' The upper-cased name is compared case-sensitively with the suffix string, so
                    ' this only matches if that string is itself upper case.
                    If sNomeFile.ToUpper.EndsWith(Resources2.StringTable.GetString2(903598)) Then
                        ' Writes the suffix string into field 921698 of the archive record itself
                        ' before its values are copied.
                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(921698), 1024, ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(903598)))
                        Dim str As New stcrForniZip
                        str.strREGNUM = sRegNum
                        str.strNomeFile = sNomeFile.Trim
                        str.strIDFORNI = sCodForniz
                        str.idRec = ApolloAPI.sx_RecNo
                        ' Val returns 0 for text with no leading number, so a non-numeric value in
                        ' that field becomes 0 here, not an error.
                        str.iTotXML = CLng(Val(sNomeFileCertificato))
                        str.strNPROG = siRec
                        str.strDTFORNI = sTipoArc
                        lstForniz.Add(str)
                    End If
                    ApolloAPI.sx_Skip(1)
                Loop
            End If
            For Each c As stcrForniZip In lstForniz
                Dim cls As New cls_ZIP
                Dim els As List(Of cls_ZIP.strctFilesReturn)
                ' The archive path is AppState.BillToAddress joined directly to the stored file
                ' name, so the prefix must already end with a path separator.
                els = cls.Unzip(AppState.BillToAddress & c.strNomeFile, True)
                For Each itm As cls_ZIP.strctFilesReturn In els
                    ' Re-selecting for every extracted file makes sure the blank record is
                    ' appended to the alternate area, whatever area was selected before.
                    ApolloAPI.sx_Select(CShort(BatchRunner.AltUseStatus))
                    ApolloAPI.sx_AppendBlank()
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113424), 1024, ByteConverter.ToDefaultBytes(c.strIDFORNI))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(949428), 1024, ByteConverter.ToDefaultBytes(itm.sFileName))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(949448), 1024, ByteConverter.ToDefaultBytes(c.strDTFORNI))
                    ' New records get the fixed value from entry 16796 in field 949466 and the
                    ' suffix string as their state in 949406. The supplier code, register number
                    ' and progressive are copied from the archive record they came from.
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(949466), 1024, ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(949406), 1024, ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(903598)))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(870062), 1024, ByteConverter.ToDefaultBytes(c.strNPROG))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(490636), 1024, ByteConverter.ToDefaultBytes(c.strREGNUM))
                    ' The extracted file on disk is no longer needed once its name is stored; any
                    ' failure to delete it is ignored, so a locked file stays on disk and the loop
                    ' goes on.
                    Try
                        File.Delete(itm.sURLFileName)
                    Catch ex As Exception

                    End Try
                Next '   Ciclo sui file estratti dallo ZIP
            Next
            ApolloAPI.sx_Close()
        End If
        If BatchRunner.OpenFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
            If BatchRunner.OpenAltFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
                Dim sql As String
                Dim lTOtInst As Long
                ' Indexes are closed before the query so that it runs over the table in physical
                ' order.
                ApolloAPI.sx_CloseIndexes()
                sql = Resources2.StringTable.GetString2(1037110)
                lTOtInst = ApolloAPI.sx_Query(sql)
                Dim xTotInst As Long = ApolloAPI.sx_QueryRecCount
                If xTotInst > 0 Then
                    ' The secondary and tertiary areas are needed to look up codes; without them
                    ' this whole step is skipped, including RunProcess.
                    If BatchRunner.AcquireSecondaryHandle("") <> 0 Then
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(46454)))
                        Dim lNumRec As Integer = -1
                        Do
                            ApolloAPI.sx_Select(CShort(BatchRunner.AltUseStatus))
                            If ApolloAPI.sx_Eof <> 0 Then
                                Exit Do
                            End If
                            lNumRec += 1
                            Dim sNomeFileUpperCase As String = ""
                            Dim sNomeFileRaw As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949428)).Trim
                            Dim siRec As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)).Trim
                            ' The lookup key is the part of the file name before the separator
                            ' string. For a name like "ABC" + separator + "rest" the key is "ABC".
                            ' If the separator is missing or comes first, the key stays empty and
                            ' the record is left as it is.
                            Dim iPos As Integer = sNomeFileRaw.IndexOf(Resources2.StringTable.GetString2(584))
                            If iPos > 0 Then
                                sNomeFileUpperCase = sNomeFileRaw.Substring(0, iPos)
                            End If
                            Dim sCodiceFiscale As String = ""
                            Dim sPartitaIva As String = ""
                            If sNomeFileUpperCase <> "" Then
                                ApolloAPI.sx_Select(CShort(BatchRunner.SecondaryResult))
                                ' When found in the secondary area, the record takes 113442 and
                                ' the 240000 value (into 921698). Field 921680 is held in
                                ' sPartitaIva for the tertiary step.
                                If ApolloAPI.sx_Seek(sNomeFileUpperCase.ToUpper) Then
                                    sCodiceFiscale = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113442)).Trim
                                    Dim sPIVA As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(240000)).Trim
                                    sPartitaIva = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(921680)).Trim
                                    ApolloAPI.sx_Select(CShort(BatchRunner.AltUseStatus))
                                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113442), 1024, ByteConverter.ToDefaultBytes(sCodiceFiscale))
                                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(921698), 1024, ByteConverter.ToDefaultBytes(sPIVA))
                                End If
                                ' The tertiary lookup runs even if the secondary one failed;
                                ' sPartitaIva is then empty, so field 921680 is written as empty.
                                ' Its 113442 value overwrites sCodiceFiscale but is not stored.
                                ApolloAPI.sx_Select(CShort(BatchRunner.TertiaryResult))
                                If ApolloAPI.sx_Seek(sNomeFileUpperCase.ToUpper) Then
                                    sCodiceFiscale = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113442)).Trim
                                    Dim sPIVA As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(240000)).Trim
                                    ApolloAPI.sx_Select(CShort(BatchRunner.AltUseStatus))
                                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(921680), 1024, ByteConverter.ToDefaultBytes(sPartitaIva))
                                    ' Writes back the record's own 113424 value as read at the
                                    ' start of this iteration.
                                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113424), 1024, ByteConverter.ToDefaultBytes(siRec))
                                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(921698), 1024, ByteConverter.ToDefaultBytes(sPIVA))
                                End If
                            End If

                            ApolloAPI.sx_Select(CShort(BatchRunner.AltUseStatus))
                            ApolloAPI.sx_Skip(1)

                        Loop

                        ApolloAPI.sx_Select(CShort(BatchRunner.SecondaryResult))
                        ApolloAPI.sx_CloseAll()

                        ' Runs only after all areas are closed, so it works on the updated table
                        ' and not on the open handles.
                        LicenseVerifier.RunProcess(AppState.SupplierName, False, False, False)

                    End If

                End If

            End If
            ApolloAPI.sx_CloseAll()

            '-- Ciclare su l_struct_cicl se non vuoto e fare le update sugli archivi
            If l_struct_cicl.Count > 0 Then
                ' Indexes are closed again so that each stored query finds its record in the newly
                ' reopened table.
                If BatchRunner.OpenAltFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
                    ApolloAPI.sx_CloseIndexes()
                    Try
                        For Each c As PendingUpdate In l_struct_cicl
                            Dim strUpdate As String = c.LookupKey
                            Dim lRecs As Long
                            ' Only the current record after the query is changed, so if a query
                            ' matches several records, only the first one gets the saved value.
                            lRecs = ApolloAPI.sx_Query(strUpdate)
                            If lRecs > 0 Then
                                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(122798), 1024, ByteConverter.ToDefaultBytes(c.RecordId))
                                ApolloAPI.sx_Commit()
                            End If
                        Next c
                    Catch ex As Exception
                        ' Any exception ends the whole restore loop, shows its message, and leaves
                        ' the rest of the entries unwritten; entries already committed stay
                        ' committed.
                        MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                    End Try
                    ApolloAPI.sx_CloseAll()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Needs three areas open together: the secondary ordered by tag 30080, the alternate ordered
    ''' by tag 92264 and filtered by query 1037210, and the tertiary looked up by a composite key.
    ''' Messages are collected first and shown only after every area is closed.
    ''' </summary>
    Private Sub ReconcileRecords()
        Dim lstNomeFileErrati As New List(Of String)
        If BatchRunner.AcquireSecondaryHandle("") <> 0 Then
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
            If BatchRunner.OpenAltFileWithRetry("") <> 0 Then
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(92264)))
                Dim x As Long
                x = ApolloAPI.sx_Query(Resources2.StringTable.GetString2(1037210))
                Dim xr As Long = ApolloAPI.sx_QueryRecCount
                If xr > 0 Then
                    If BatchRunner.OpenFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
                        ' Reindexes whichever area the main open left selected before that area's
                        ' order is set to tag 265860.
                        ApolloAPI.sx_Reindex()
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(265860)))
                        Do
                            ApolloAPI.sx_Select(CShort(BatchRunner.AltUseStatus))
                            If ApolloAPI.sx_Eof <> 0 Then
                                Exit Do
                            End If

                            Dim sIDFornitore As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113442)).Trim
                            Dim sPIva As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(490636)).Trim
                            Dim sTipoArc As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)).Trim
                            Dim sCodInstrad As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)).Trim
                            Dim sRecNo As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(870062)).Trim
                            Dim sCodInstradamentoErrato As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(921698)).Trim
                            Dim sNomeFileRaw As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949428)).Trim
                            Dim sCodInstradamentoAppoggio As String = ""
                            ' If the supplier ID is empty or not found, sCodInstradamentoErrato
                            ' keeps the 921698 value read from the alternate record and
                            ' sCodInstradamentoAppoggio stays empty.
                            ApolloAPI.sx_Select(CShort(BatchRunner.SecondaryResult))
                            If sIDFornitore <> "" Then
                                If ApolloAPI.sx_Seek(sIDFornitore) Then

                                    Dim sCodInstradamentoOriginale As String = Resources2.StringTable.GetString2(1037334)
                                    Dim sCodInstradamentoOriginaleAppoggio As String = Resources2.StringTable.GetString2(1037334)
                                    ' Starting at the found record, this walks forward while field
                                    ' 921680 equals the first record's value; it does not check
                                    ' the seek key again. For 921680 values A, A, B with 240000
                                    ' values x, y, z, the result is code A with y, and the walk
                                    ' stops at B.
                                    Do
                                        sCodInstradamentoAppoggio = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(921680)).Trim
                                        sCodInstradamentoErrato = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(240000)).Trim

                                        ' String 1037334 marks that no code has been taken yet, so
                                        ' the first record is always accepted.
                                        If sCodInstradamentoOriginale = Resources2.StringTable.GetString2(1037334) Or
                                            sCodInstradamentoOriginale = sCodInstradamentoAppoggio Then
                                            sCodInstradamentoOriginale = sCodInstradamentoAppoggio
                                            sCodInstradamentoOriginaleAppoggio = sCodInstradamentoErrato
                                        Else
                                            Exit Do
                                        End If
                                        ApolloAPI.sx_Skip(1)
                                        If ApolloAPI.sx_Eof Then
                                            Exit Do
                                        End If

                                    Loop
                                    ' The code pair comes from the last record in the run: its
                                    ' 240000 value and the shared 921680 value.
                                    sCodInstradamentoErrato = sCodInstradamentoOriginaleAppoggio
                                    sCodInstradamentoAppoggio = sCodInstradamentoOriginale
                                End If
                            End If
                            ' Empty values and the two marker strings (903598, 26292) are skipped;
                            ' And evaluates every comparison, but each one is only a string test.
                            If sCodInstradamentoErrato <> "" _
                                And sCodInstradamentoErrato <> Resources2.StringTable.GetString2(903598) _
                                And sCodInstradamentoErrato <> Resources2.StringTable.GetString2(26292) Then
                                Dim sChiaveDiRicerca As String
                                ' The key joins the trimmed 113424, file name and 949448 values
                                ' with no separator.
                                sChiaveDiRicerca = sCodInstrad & sNomeFileRaw & sTipoArc
                                ApolloAPI.sx_Select(CShort(BatchRunner.TertiaryResult))
                                If ApolloAPI.sx_Seek(sChiaveDiRicerca) Then
                                    Dim sCodInstrDaCorreggere As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(921698)).Trim
                                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(921698), 1024, ByteConverter.ToDefaultBytes(sCodInstradamentoErrato))
                                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(921680), 1024, ByteConverter.ToDefaultBytes(sCodInstradamentoAppoggio))
                                    ApolloAPI.sx_Commit()
                                    ' A message is added only when the tertiary record already had
                                    ' a different code that was not empty. A first-time fill or an
                                    ' unchanged value is written silently.
                                    If sCodInstrDaCorreggere <> "" And sCodInstrDaCorreggere <> sCodInstradamentoErrato Then
                                        lstNomeFileErrati.Add(Resources2.StringTable.GetString2(1037344) & sNomeFileRaw & Resources2.StringTable.GetString2(1037380) & sCodInstradamentoErrato & Resources2.StringTable.GetString2(1037402) & sCodInstrDaCorreggere & Resources2.StringTable.GetString2(270582))
                                    End If
                                End If

                            End If
                            ApolloAPI.sx_Select(CShort(BatchRunner.AltUseStatus))
                            ApolloAPI.sx_Skip(1)
                        Loop
                        ' The pack runs on the tertiary area, once, after the whole loop.
                        ApolloAPI.sx_Select(CShort(BatchRunner.TertiaryResult))
                        ApolloAPI.sx_Pack()

                    End If

                End If

            End If

        End If
        ApolloAPI.sx_CloseAll()
        If lstNomeFileErrati.Count > 0 Then
            For Each c As String In lstNomeFileErrati
                ' One box per message; choosing Cancel skips all the remaining messages.
                Dim rVal As MsgBoxResult = MsgBoxOverrides.MsgBox(c, MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, Resources2.StringTable.GetString2(1720))
                If rVal = MsgBoxResult.Cancel Then
                    Exit For
                End If
            Next
        End If

    End Sub

End Class
End Namespace
