' Runs a two-pass check whenever SpecialInstructions is non-empty and parses to the same result as
' CurrencySymbol. One pass works on the table opened by OpenReportExtraColumnXTable and the other
' on the table opened by OpenReportExtraColumnUTable. Each pass counts records matching an exact
' key. Only if some exist does it open the table from RunLookupPass and run a second exact query
' whose key embeds characters of CurrencySymbol. If that second query finds nothing, a warning box
' names CurrencySymbol.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports SessionState
Imports Data
Imports Resources2.StringTable

Namespace BalanceReports
Partial Module BalanceReportBuilder

    ''' <summary>
    ''' Verifica convalida prenotazione modello 189
    ''' </summary>
    Public Sub ValidateRecords()

        Dim nAnno As String
        Dim sChiave As String
        Dim sChiaveFatturaPrecedente As String
        Dim nRec As Integer
        Dim Ris As Integer
        Dim nFatture As Integer
        Dim nPrenotazioni As Integer

        'TROVO MODULI NEI QUALI E' RICHIESTA LA CONVALIDA
        If AppState.SpecialInstructions <> "" Then

            ' Both values go through the same ParseDate call, so the checks run when their parsed
            ' results are equal even if the raw texts differ.
            If AppHelpers.ParseDate(AppState.SpecialInstructions, False) = AppHelpers.ParseDate(AppState.CurrencySymbol, False) Then

                BatchRunner.OpenReportExtraColumnXTable("", True)

                'Fatture 
                nRec = sx_RecCount()
                ' Reset here so an empty table leaves the count at zero and skips the lookup pass
                ' below.
                nFatture = 0
                If nRec > 0 Then
                    sx_CloseIndexes()
                    nAnno = Mid(AppState.CurrencySymbol, 7, 4)
                    sChiave = GetString2(1161660) + GetString2(1161800) + GetString2(1161944) + GetString2(1162090) + GetString2(1162236) + GetString2(1162382) + GetString2(1162528)
                    sx_Query("")
                    ' Exact matching is on only for this keyed query and is turned off once the
                    ' count has been read.
                    sx_SetExact(-1)
                    Ris = sx_Query(sChiave)
                    nFatture = sx_RecCount()
                    sx_SetExact(0)
                End If
                ' This runs whether or not records were found, so the table opened above is always
                ' closed.
                sx_Close()

                'Prenotazioni
                If nFatture > 0 Then

                    BatchRunner.RunLookupPass("", True)
                    sx_CloseIndexes()

                    ' Takes characters 1–2, 4–5 and 7–10 of CurrencySymbol between two copies of
                    ' the same string piece. For example, "ab/cd/efgh" contributes "abcdefgh".
                    sChiaveFatturaPrecedente = GetString2(1978) + Mid(AppState.CurrencySymbol, 1, 2) + Mid(AppState.CurrencySymbol, 4, 2) + Mid(AppState.CurrencySymbol, 7, 4) + GetString2(1978)

                    sChiave = GetString2(1162674) + GetString2(1162718) + sChiaveFatturaPrecedente + GetString2(240394)

                    sx_Query("")
                    sx_SetExact(-1)
                    Ris = sx_Query(sChiave)
                    nPrenotazioni = sx_RecCount()
                    sx_SetExact(0)
                    sx_Close()
                    ' This is only a warning and the method goes on to the second pass.
                    If nPrenotazioni < 1 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(GetString2(1162758) & AppState.CurrencySymbol & GetString2(1162870), vbExclamation, GetString2(1720))
                    End If
                End If


                ' The second pass mirrors the first, but its first key is built around characters
                ' 7–10 of CurrencySymbol.
                BatchRunner.OpenReportExtraColumnUTable("", True)
                'Fatture di acquisto
                nRec = sx_RecCount()
                nFatture = 0
                If nRec > 0 Then
                    sx_CloseIndexes()
                    nAnno = Mid(AppState.CurrencySymbol, 7, 4)
                    sChiave = GetString2(1162958) & nAnno & GetString2(1163016)
                    sx_Query("")
                    sx_SetExact(-1)
                    Ris = sx_Query(sChiave)
                    nFatture = sx_RecCount()
                    sx_SetExact(0)
                End If
                sx_Close()

                'Prenotazioni
                If nFatture > 0 Then

                    BatchRunner.RunLookupPass("", True)
                    sx_CloseIndexes()

                    ' This is the same key fragment as in the first pass, built again from
                    ' CurrencySymbol.
                    sChiaveFatturaPrecedente = GetString2(1978) + Mid(AppState.CurrencySymbol, 1, 2) + Mid(AppState.CurrencySymbol, 4, 2) + Mid(AppState.CurrencySymbol, 7, 4) + GetString2(1978)

                    sChiave = GetString2(1163166) & GetString2(1162718) & sChiaveFatturaPrecedente & GetString2(240394)

                    sx_Query("")
                    sx_SetExact(-1)
                    Ris = sx_Query(sChiave)
                    nPrenotazioni = sx_RecCount()
                    sx_SetExact(0)
                    sx_Close()
                    If nPrenotazioni < 1 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(GetString2(1163210) & AppState.CurrencySymbol & GetString2(1163312), vbExclamation, GetString2(1720))
                    End If
                End If

            End If
        End If

    End Sub

End Module
End Namespace
