' For each record matched by a query on an alternate table, the code looks up that record's code
' in a secondary table to get an old code and an old description. It then writes the old
' description into the main-table record found under the old code, and commits. The three areas
' are opened in sequence, each only if the previous open succeeded. Each area gets its index order
' from a tag before any seek. The loop reselects a work area before each read, seek and skip, so
' each area's record pointer moves independently.
Namespace QuickMastro
Partial Public Class frm_FTE_ServiziTelematici
    Inherits Form

    Private Sub varieAnagrafiche()
        ' A nonzero result means the open succeeded; on failure, control falls straight through to
        ' closing all areas.
        If Data.BatchRunner.AcquireSecondaryHandle("") <> 0 Then
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
            If Data.BatchRunner.OpenAltFileWithRetry("") <> 0 Then
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(92264)))
                Dim query As String = Resources2.StringTable.GetString2(1037210)
                Dim elenco As Long = Apollo.ApolloAPI.sx_Query(query)
                ' The match count gates the whole update: if the query matched no records, the
                ' main file is never opened.
                Dim numreg As Long = Apollo.ApolloAPI.sx_QueryRecCount()
                If numreg > 0 Then
                    If Data.BatchRunner.OpenFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(190076)))
                        Do
                            ' Reselecting the alternate area at the top of each pass is required,
                            ' because the previous pass ends with it reselected only after the
                            ' main area was used.
                            Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.AltUseStatus))
                            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                                Exit Do
                            End If
                            Dim codice As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113442)).Trim()
                            Dim codice_cliente As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(490636)).Trim()
                            Dim descrizione As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)).Trim()
                            Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.SecondaryResult))
                            ' This seek uses the order set for the secondary area; if it misses,
                            ' no record is changed.
                            If Apollo.ApolloAPI.sx_Seek(codice) <> 0 Then
                                Dim codice_vecchio As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(921680)).Trim()
                                Dim descr_vecchia As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(240000)).Trim()
                                Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.MainUseStatus))
                                If Apollo.ApolloAPI.sx_Seek(codice_vecchio) <> 0 Then
                                    ' The replacement happens only when both seeks hit, and each
                                    ' change is committed per record rather than once at the end.
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(921698), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(descr_vecchia))
                                    Apollo.ApolloAPI.sx_Commit()
                                End If
                            End If
                            Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.AltUseStatus))
                            ' The skip must follow reselecting the alternate area; skipping
                            ' another area would leave this pointer in place and reprocess the
                            ' same record.
                            Apollo.ApolloAPI.sx_Skip(1)
                        Loop
                    End If
                End If
            End If
        End If
        ' This runs on every path, including failed opens and empty query results.
        Apollo.ApolloAPI.sx_CloseAll()
    End Sub
End Class
End Namespace
