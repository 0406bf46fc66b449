' Helpers for a ledger register opened through the Apollo API and for a grid: finding blank grid
' rows, reformatting typed dates, posting account amounts as net balances, copying records and
' issuing or updating progressive keys. Each routine that touches the table opens it through
' Data.BatchRunner, works on the current record, then commits and closes.
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace DatabaseAccess
Module LedgerDatabase

    ''' <summary>
    ''' Scans column 0 from iRigaStart, trimming each cell. If no cell is empty, or iRigaStart is
    ''' past the end, the function's default result 0 is returned.
    ''' </summary>
    Public Function FindFirstEmptyRow(ByVal dgv As UC_FLEXGRID.UC_DataGridView, ByVal iRigaStart As Integer) As Integer

        With dgv

            For i = iRigaStart To .RowCount - 1

                Dim Appoggio As String = .get_TextMatrix(i, 0).Trim

                If Appoggio = "" Then
                    FindFirstEmptyRow = i

                    Exit For
                End If

            Next

        End With

    End Function

    Public Function NormalizeDate(sRis As String) As String

        ' Input is returned unchanged unless, after stripping, its length is 8, 6 or 4.
        NormalizeDate = sRis

        sRis = sRis.Replace(":", "")
        sRis = sRis.Replace(".", "")

        sRis = sRis.Trim

        ' For example, "12.03.2024" is stripped to "12032024" and becomes "12:03:2024". Six digits
        ' keep a two-digit year.
        If sRis.Length = 8 Then

            NormalizeDate = Mid(sRis, 1, 2) & ":" & Mid(sRis, 3, 2) & ":" & Mid(sRis, 5, 4)

            Exit Function

        End If

        If sRis.Length = 6 Then

            NormalizeDate = Mid(sRis, 1, 2) & ":" & Mid(sRis, 3, 2) & ":" & Mid(sRis, 5, 2)

            Exit Function

        End If

        If sRis.Length = 4 Then

            ' When only day and month are given, the year is taken from characters 7 to 10 of the
            ' session's current date-time text.
            NormalizeDate = Mid(sRis, 1, 2) & ":" & Mid(sRis, 3, 2) & ":" & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)

            Exit Function

        End If

    End Function

    ''' <summary>
    ''' Adds each account's amount to its stored balance, seeking by the first 7 characters of
    ''' sCodice. Blank codes and codes that are not found are skipped. bNoCont swaps the side each
    ''' amount is added to.
    ''' </summary>
    Public Sub UpdateAccountBalances(ByRef lsConti As List(Of classConti), Optional bNoCont As Boolean = False)

        If Data.BatchRunner.OpenReportTertiaryTable(TAB_REGISTRO, True) Then

            sx_SetOrder(sx_TagArea(TAB_APPL_ORDER_NUM_REG))

            For Each Conto As classConti In lsConti

                If Not (Conto.sCodice.Trim = "") Then

                    If Apollo.ApolloAPI.sx_Seek(Mid(Conto.sCodice, 1, 7)) Then

                        Dim Dare As Decimal = sx_GetDouble(TAB_APPL_CO_IMPORTO_DARE)
                        Dim Avere As Decimal = sx_GetDouble(TAB_APPL_CO_IMPORTO_AVERE)

                        If bNoCont Then

                            If Conto.sDareAvere = MIA_SEZIONE_DARE Then
                                Avere = Avere + Conto.dImporto
                            Else
                                Dare = Dare + Conto.dImporto
                            End If

                        Else

                            If Conto.sDareAvere = MIA_SEZIONE_DARE Then
                                Dare = Dare + Conto.dImporto
                            Else
                                Avere = Avere + Conto.dImporto
                            End If
                        End If

                        ' The balance is kept net on one side. Both fields are zeroed, then only
                        ' the difference goes on the larger side. For example, Dare 100 and Avere
                        ' 30 with 50 posted to Dare leave Dare 120 and Avere 0.
                        Apollo.ApolloAPI.sx_PutDouble(TAB_APPL_CO_IMPORTO_DARE, 0)
                        Apollo.ApolloAPI.sx_PutDouble(TAB_APPL_CO_IMPORTO_AVERE, 0)

                        If Dare >= Avere Then
                            Apollo.ApolloAPI.sx_PutDouble(TAB_APPL_CO_IMPORTO_DARE, CDbl(Dare - Avere))
                        Else
                            Apollo.ApolloAPI.sx_PutDouble(TAB_APPL_CO_IMPORTO_AVERE, CDbl(Avere - Dare))
                        End If

                    End If

                End If

            Next

            ' Commit and close run once, after all accounts. If the table does not open, nothing
            ' is written.
            Apollo.ApolloAPI.sx_Commit()

            Apollo.ApolloAPI.sx_Close()

        End If

    End Sub

    Public Sub TransferRecord(sAzione As String)

        ' Static keeps the buffer between calls.
        Static sRecord(15000) As Byte

        If sAzione = "" Then
            Apollo.ApolloAPI.sx_GetRecord(sRecord)
        End If

        If sAzione = "" Then
            Apollo.ApolloAPI.sx_PutRecord(sRecord)
            Apollo.ApolloAPI.sx_Commit()
        End If

    End Sub

    Public Function NextProgressiveNumber() As String

        Dim sChiave As String = ""
        Dim sNewAnno As String = ""

        NextProgressiveNumber = ""

        Data.BatchRunner.RunPrimaryScanWithRetry(TAB_REGISTRO, True)

        If sx_RecCount() = 0 Then

            sNewAnno = ""

        Else

            ' The new key continues from the last record in the current order. Characters 2 to 7
            ' are read as a number and raised by one, so 000041 gives 42. The result is formatted
            ' with sValore4Byte behind the REGISTRO_FLAG_ANNO_FATTURA prefix.
            Apollo.ApolloAPI.sx_GoBottom()

            sChiave = Apollo.ApolloAPI.sx_GetString(TAB_REGISTRO_FLAG_ANNO).Trim

            sNewAnno = REGISTRO_FLAG_ANNO_FATTURA & (Val(Mid(sChiave, 2, 6)) + 1.0).ToString(ParametriStringa.sValore4Byte)

        End If

        ' Appending the blank record stamped with the key takes the number before the caller uses
        ' it.
        Apollo.ApolloAPI.sx_AppendBlank()

        Apollo.ApolloAPI.sx_Replace(TAB_REGISTRO_FLAG_ANNO, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNewAnno))

        Apollo.ApolloAPI.sx_Commit()
        Apollo.ApolloAPI.sx_Close()

        NextProgressiveNumber = sNewAnno

    End Function

    Public Function UpdateRecordByKey(sAnno As String, sValore As String) As String

        Dim sRis As String = ""

        Data.BatchRunner.RunPrimaryScanWithRetry(TAB_REGISTRO, True)

        ' If the key is found, its last-number field is overwritten. Otherwise the key is shown in
        ' a message. The table is closed in both cases, and the returned string stays empty.
        If Apollo.ApolloAPI.sx_Seek(sAnno) Then

            Apollo.ApolloAPI.sx_Replace(TAB_REGISTRO_KEY_ULTIMO_NUMERO, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sValore))
            Apollo.ApolloAPI.sx_Commit()

        Else
            MsgBoxOverrides.MsgBox("" & sAnno & "", vbInformation, "Info")

        End If

        Apollo.ApolloAPI.sx_Close()

        Return sRis

    End Function

End Module
End Namespace
