' Renumbers progressive send values across two work areas: the one selected by
' BatchRunner.UseStatus and the one selected by BatchRunner.AltUseStatus, both opened on the same
' string-table file name. FTEx_GEN runs in two phases. The first takes a reply value from the last
' record of the OpenFileWithRetry file and the highest progressive from the OpenAltFileWithRetry
' file. It then rescans the alternate records until a whole pass makes no change, deleting
' repeated states or giving a new progressive to the second record of a matching group. The second
' phase copies progressives from the alternate area into records of the UseStatus area whose
' progressive is empty.
Imports Apollo
Imports ApolloFormatting
Imports Connections
Imports Data
Imports ElectronicInvoiceImport

Namespace QuickMastro
Partial Public Class frm_FTE_ServiziTelematici
    Inherits System.Windows.Forms.Form
#Region "Metodi"

    Private Sub FTEx_GEN()
        ' Buffer for duplicating a whole record through sx_GetRecord and sx_PutRecord; it must be
        ' at least as long as one record of the area it is used on.
        Dim rec(15000) As Byte

        ' The same pair of calls is repeated after each phase's sx_CloseAll.
        LicenseVerifier.RunProcess(SessionState.AppState.SupplierName, False, False, False)
        LicenseVerifier.RunProcess(SessionState.AppState.ItemCategory, False, False, False)

        Dim risposta As String
        ' Fallback reply used when the file cannot be opened or its ordered view has no records.
        risposta = Resources2.StringTable.GetString2(30486)
        If BatchRunner.OpenFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
            ApolloAPI.sx_GoBottom()
            ' On an empty ordered view sx_GoBottom leaves Eof set, so the fallback value is kept.
            If ApolloAPI.sx_Eof() = 0 Then
                risposta = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(393914)).Trim()
            End If
            ApolloAPI.sx_CloseIndexes()

            If BatchRunner.OpenAltFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(151274)))
                ApolloAPI.sx_GoBottom()
                ' Val yields 0 for an empty or non-numeric field, so numbering then restarts at 1;
                ' a last value of 41 makes the first new progressive 42.
                Dim NumeroInvioAttuale As Long = CLng(Val(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)).Trim()))
                ApolloAPI.sx_CloseIndexes()

                'Verifica se c'è ancora da inviare almeno 1 documento soggetto ad Invio Fatture Elettroniche
                Dim ContinuaInvio As Boolean = False
                ' Every change ends the For with Exit For and sets ContinuaInvio, so the scan
                ' restarts from record 1 with a fresh record count. The loop ends only after a
                ' pass that changes nothing.
                Do

                    ContinuaInvio = False

                    ' Re-read on each pass because sx_Pack below lowers the record count and
                    ' shifts record numbers.
                    Dim Nx_T As Long = ApolloAPI.sx_RecCount()
                    For ScanIX As Long = 1 To Nx_T
                        ApolloAPI.sx_Go(CInt(ScanIX))

                        Dim DATAINVIO_ As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949428)).Trim()
                        Dim NUMERO_ As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(490636)).Trim()
                        Dim CODICESTATO_ As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113442)).Trim()
                        Dim TAGRECORD_ As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949406)).Trim()
                        Dim INVIO_ As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)).Trim()

                        'Stato Documento
                        If ScanIX > 1 And TAGRECORD_ = Resources2.StringTable.GetString2(26292) Then

                            ' The query key combines the upper-cased date, the number and the
                            ' current progressive of the scanned record, so it selects every
                            ' record sharing that progressive.
                            Dim KEY_Stat As String = Resources2.StringTable.GetString2(1042076) + DATAINVIO_.ToUpper().Trim() + Resources2.StringTable.GetString2(1037010) + NUMERO_ + Resources2.StringTable.GetString2(100984)
                            KEY_Stat = KEY_Stat + Resources2.StringTable.GetString2(1042138) + INVIO_ + Resources2.StringTable.GetString2(1042178)

                            'Seleziono Progressivo Invio Attuale
                            Dim GenericoLong As Long = ApolloAPI.sx_Query(KEY_Stat)
                            Dim NumeroRecord As Long = ApolloAPI.sx_QueryRecCount()

                            Dim NewProgressivoInvio As String

                            ' A single match is left as it is; only a group of two or more is
                            ' checked for a repeated state or a shared progressive.
                            If NumeroRecord > 1 Then

                                'Stati dello stesso Documento 
                                Dim SerieDoc_ As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949428)).Trim()
                                Dim NumeroDoc_ As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(490636)).Trim()
                                Dim CodiceStato As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113442)).Trim()
                                Dim TipoDocumento As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949406)).Trim()
                                Dim Stock_ As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)).Trim()
                                Dim Stock_Old As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)).Trim()

                                ' Moves to the second matching record, which every write below in
                                ' this area targets.
                                ApolloAPI.sx_Skip(1)

                                'Stato Salto Uno
                                Dim SerieDoc_Skip As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949428)).Trim()
                                Dim NumeroDoc_Skip As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(490636)).Trim()
                                Dim CodiceStato_Skip As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113442)).Trim()
                                Dim TipoDocumento_Skip As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949406)).Trim()
                                Dim Stock_Skip As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)).Trim()
                                Dim Stock_SkipOld As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)).Trim()

                                ' Two consecutive matches with the same state code make the second
                                ' one redundant, so it is deleted. sx_Pack then renumbers the
                                ' records, which is why the scan must restart instead of
                                ' continuing.
                                If CodiceStato = CodiceStato_Skip Then
                                    ApolloAPI.sx_Delete()
                                    ApolloAPI.sx_Pack()
                                    ContinuaInvio = True
                                    Exit For
                                End If

                                'Nuovo Valore del Progressivo Invio
                                NumeroInvioAttuale += 1
                                NewProgressivoInvio = NumeroInvioAttuale.ToString(Resources2.StringTable.GetString2(103462))
                                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113424), 1024, ByteConverter.ToDefaultBytes(NewProgressivoInvio))

                                ApolloAPI.sx_Commit()

                                ' Compares the progressive of the first match with that of the
                                ' second, both read before the renumbering above.
                                If Stock_Old <> Stock_SkipOld Then
                                    'Aggiornamento Fattura Stesso Stato di Quella Saltata
                                    ApolloAPI.sx_Select(CShort(BatchRunner.UseStatus))

                                    ' Both key fragments come from the second match's progressive
                                    ' as read before renumbering.
                                    Dim KEY_StatSkip As String = Resources2.StringTable.GetString2(1042250) + Stock_Skip + Resources2.StringTable.GetString2(1042278) + Stock_SkipOld + Resources2.StringTable.GetString2(100984)

                                    'Seleziono Progressivo Invio Attuale
                                    Dim GenericoLong_StatSkip As Long = ApolloAPI.sx_Query(KEY_StatSkip)
                                    Dim NumeroRecord_StatSkip As Long = ApolloAPI.sx_QueryRecCount()
                                    If NumeroRecord_StatSkip > 0 Then
                                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113424), 1024, ByteConverter.ToDefaultBytes(NewProgressivoInvio))
                                    Else
                                        ' Only reported to the user; the pass still commits and
                                        ' restarts as usual.
                                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1042340) + Stock_Skip + Resources2.StringTable.GetString2(1042398) + Stock_SkipOld, vbInformation, Resources2.StringTable.GetString2(1720))
                                    End If
                                Else
                                    ' risposta is reassigned here, so each later pass through this
                                    ' branch converts the previous result again.
                                    risposta = InvoiceUtilities.ConvertToKeyCode(risposta)

                                    ApolloAPI.sx_Select(CShort(BatchRunner.AltUseStatus))
                                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(870062), 1024, ByteConverter.ToDefaultBytes(risposta))
                                    ApolloAPI.sx_Commit()

                                    ApolloAPI.sx_Select(CShort(BatchRunner.UseStatus))
                                    ' Looks up records in the UseStatus area by the scanned
                                    ' record's date and number plus a fixed key fragment.
                                    Dim SideLength As String = Resources2.StringTable.GetString2(1042424) + DATAINVIO_.ToUpper().Trim() + Resources2.StringTable.GetString2(1037010) + NUMERO_ + Resources2.StringTable.GetString2(100984)

                                    SideLength += Resources2.StringTable.GetString2(1042484)
                                    Dim GenericoLong_80076 As Long = ApolloAPI.sx_Query(SideLength)
                                    Dim NumeroRecord_80076 As Long = ApolloAPI.sx_QueryRecCount()
                                    ' With two or more matches the second row takes the values
                                    ' below. With exactly one match, that row is duplicated and
                                    ' the copy takes them. With no match, nothing is written.
                                    If NumeroRecord_80076 > 1 Then
                                        ApolloAPI.sx_Skip(1)
                                    ElseIf NumeroRecord_80076 = 1 Then

                                        ApolloAPI.sx_GetRecord(rec)
                                        ApolloAPI.sx_AppendBlank()
                                        ApolloAPI.sx_PutRecord(rec)

                                        ' The copy keeps every field of the original except these
                                        ' five, which are emptied before the progressive and reply
                                        ' are written.
                                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(921698), 1024, ByteConverter.ToDefaultBytes(""))
                                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(59848), 1024, ByteConverter.ToDefaultBytes(""))
                                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(921680), 1024, ByteConverter.ToDefaultBytes(""))
                                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(950806), 1024, ByteConverter.ToDefaultBytes(""))
                                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(903316), 1024, ByteConverter.ToDefaultBytes(""))

                                    End If

                                    ' Reached for both the second existing match and the fresh
                                    ' copy, so each of them gets the converted reply and the new
                                    ' progressive.
                                    If NumeroRecord_80076 > 0 Then
                                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(870062), 1024, ByteConverter.ToDefaultBytes(risposta))
                                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113424), 1024, ByteConverter.ToDefaultBytes(NewProgressivoInvio))
                                    End If

                                End If

                                ' Commits the writes in whichever area is selected at this point;
                                ' which area that is depends on the branch taken above.
                                ApolloAPI.sx_Commit()

                                ' Reselects the area the scan runs in, so the next pass reads the
                                ' alternate records again.
                                ApolloAPI.sx_Select(CShort(BatchRunner.AltUseStatus))

                                ContinuaInvio = True
                                Exit For

                            End If

                        End If

                    Next ScanIX

                Loop Until Not ContinuaInvio

            End If

            ' Runs only when the first open succeeded; the second phase below opens both files
            ' again on its own.
            ApolloAPI.sx_CloseAll()
            LicenseVerifier.RunProcess(SessionState.AppState.SupplierName, False, False, False)
            LicenseVerifier.RunProcess(SessionState.AppState.ItemCategory, False, False, False)
        End If

        ' Second phase: fills empty progressive fields in the UseStatus area from matching records
        ' in the alternate area.
        If BatchRunner.OpenAltFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(151274)))
            ApolloAPI.sx_GoBottom()
            Dim NumeroInvioAttuale As Long = CLng(Val(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)).Trim()))
            ApolloAPI.sx_CloseIndexes()

            If BatchRunner.OpenFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
                ' The UseStatus records are then visited by record number, from 1 to the record
                ' count.
                ApolloAPI.sx_CloseIndexes()
                ApolloAPI.sx_Select(CShort(BatchRunner.UseStatus))
                Dim Nx_T_80076 As Long = ApolloAPI.sx_RecCount()
                For ScanIX_80076 As Long = 1 To Nx_T_80076 Step 1

                    ' Needed on every iteration because the body switches to the alternate area
                    ' before querying.
                    ApolloAPI.sx_Select(CShort(BatchRunner.UseStatus))

                    ApolloAPI.sx_Go(CInt(ScanIX_80076))

                    Dim Serie_80076 As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113260)).Trim()
                    Dim Tipo_80076 As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(849686)).Trim()
                    Dim Invio_80076 As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)).Trim()
                    Dim Numero_80076 As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(490636)).Trim()
                    Dim Stat_80076 As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(870062)).Trim()


                    ' Only records with no progressive yet and with a type other than the given
                    ' string-table value are filled.
                    If Invio_80076 = "" And Tipo_80076 <> Resources2.StringTable.GetString2(558242) Then


                        ApolloAPI.sx_Select(CShort(BatchRunner.AltUseStatus))

                        ' Matches alternate records by upper-cased series, number and type of the
                        ' current UseStatus record.
                        Dim KEY_Stat As String = Resources2.StringTable.GetString2(1042076) + Serie_80076.ToUpper().Trim() + Resources2.StringTable.GetString2(1037010) + Numero_80076 + Resources2.StringTable.GetString2(1978)
                        KEY_Stat += Resources2.StringTable.GetString2(1042560) + Tipo_80076 + Resources2.StringTable.GetString2(100984)

                        Try
                            'Seleziono Progressivo Invio Attuale
                            Dim GenericoLong_STAT As Long = ApolloAPI.sx_Query(KEY_Stat)
                            Dim NumeroRecord_STAT As Long = ApolloAPI.sx_QueryRecCount()
                            If NumeroRecord_STAT > 0 Then
                                ' Taken from the first matching record; any further matches are
                                ' ignored.
                                Dim Stat_STAT As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)).Trim()

                                ' The query ran in the other area, so the record positioned by
                                ' sx_Go is still current here and receives the value.
                                ApolloAPI.sx_Select(CShort(BatchRunner.UseStatus))
                                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113424), 1024, ByteConverter.ToDefaultBytes(Stat_STAT))
                                ApolloAPI.sx_Commit()


                            End If
                        Catch ex As Exception
                            ' A failure is shown for that record only, and the scan continues with
                            ' the next record number.
                            MsgBoxOverrides.MsgBox(ex.Message, vbCritical, Resources2.StringTable.GetString2(2244))
                        End Try

                    End If

                Next

            End If

            ' Closes both areas and repeats the RunProcess pair, as at the end of the first phase.
            ApolloAPI.sx_CloseAll()
            LicenseVerifier.RunProcess(SessionState.AppState.SupplierName, False, False, False)
            LicenseVerifier.RunProcess(SessionState.AppState.ItemCategory, False, False, False)
        End If
    End Sub

#End Region

End Class
End Namespace
