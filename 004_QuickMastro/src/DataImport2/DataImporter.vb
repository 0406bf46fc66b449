' Renumbers the "GI->NS_PREZZO" field across nine passes, one per mode. It first fills nine start
' values, either from the batch's "CM->" fields or as all ones. Then, for each mode from 16 to 24,
' it walks the selected work area in "UNIQUE" order and writes consecutive numbers from that
' pass's start value. A mode result of 3 closes every area and stops the whole run. Any exception
' also closes all areas and shows its message.
Imports Apollo.ApolloAPI

Namespace DataImport2
Module DataImporter
    Public Sub UpdatePriceSequences()


        ' The start values live in l_PrgF_End (passes 1-4), l_PrgF_In (passes 5-8) and slot 0 of
        ' l_Prgf_Ctrl (pass 0), and start at zero. Every path below overwrites all nine before the
        ' loop runs.
        Dim l_PrgF_End() As Integer = New Integer(3) {0, 0, 0, 0}
        Dim l_PrgF_In() As Integer = New Integer(3) {0, 0, 0, 0}
        Dim l_Prgf_Ctrl() As Integer = New Integer(3) {0, 0, 0, 0}
        Dim l_PrgFm_End As Integer
        Dim l_PrgFm_ctrl As Integer
        Dim l_Ciclo As Integer
        Dim l_StmpS As String
        Dim l_foutS As String
        Dim l_Giorni As Integer
        Dim l_Esito As Integer
        Dim l_Valore As Integer

        Try
            ' The day count is computed only when RemarkText and InternalNote are both non-blank,
            ' and is zero otherwise. A zero or negative count takes the all-ones branch below.
            If Trim(SessionState.AppState.RemarkText) <> "" And Trim(SessionState.AppState.InternalNote) <> "" Then
                l_Giorni = DateDiff(Resources2.StringTable.GetString2(98066), AmountTools.AppHelpers.ParseDate(SessionState.AppState.CurrencyCode, False), AmountTools.AppHelpers.ParseDate(SessionState.AppState.RemarkText, False))
            Else
                l_Giorni = 0
            End If
            If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
                If l_Giorni > 0 Then
                    ' Val turns ContactEmail into a number, which is lowered by one before
                    ' formatting. For example, "12" gives 11.
                    l_foutS = (Val(SessionState.AppState.ContactEmail) - 1).ToString(Resources2.StringTable.GetString2(498))
                    l_StmpS = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + Trim(SessionState.AppState.SpacerTwenty + SessionState.AppState.ReportSourceText + l_foutS)
                    l_StmpS = l_StmpS & Resources2.StringTable.GetString2(90252)

                    ' When the built path does not exist, the batch is run and the start values
                    ' are read from it. When it does exist, every start value is 1.
                    If Not System.IO.File.Exists(l_StmpS) Then
                        ' IsGridSorted is set True right after this, so the notice appears at most
                        ' once per state.
                        If Not SessionState.AppState.IsGridSorted Then

                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1226368) + SessionState.AppState.ContactEmail + Resources2.StringTable.GetString2(1226496), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                        End If
                        SessionState.AppState.IsGridSorted = True
                        Data.BatchRunner.RunUnorderedBatch("", True)

                        ' The fields are read into Integer slots, so the values are converted on
                        ' assignment. The area is closed once all nine are read.
                        l_PrgF_End(0) = sx_GetDouble("CM->EF_RIBASSO")
                        l_PrgF_End(1) = sx_GetDouble("CM->EF_AUMENTO")
                        l_PrgF_End(2) = sx_GetDouble("CM->EF_CLASSE_1")
                        l_PrgF_End(3) = sx_GetDouble("CM->EF_CLASSE_2")

                        l_PrgF_In(0) = sx_GetDouble("CM->EF_CLASSE_3")
                        l_PrgF_In(1) = sx_GetDouble("CM->EF_CLASSE_4")
                        l_PrgF_In(2) = sx_GetDouble("CM->EF_QTMIN")
                        l_PrgF_In(3) = sx_GetDouble("CM->EF_QTMAX")

                        l_Prgf_Ctrl(0) = sx_GetDouble("CM->EF_arrotf")
                        sx_Close()
                    Else
                        l_PrgF_End(0) = 1
                        l_PrgF_End(1) = 1
                        l_PrgF_End(2) = 1
                        l_PrgF_End(3) = 1

                        l_PrgF_In(0) = 1
                        l_PrgF_In(1) = 1
                        l_PrgF_In(2) = 1
                        l_PrgF_In(3) = 1

                        l_Prgf_Ctrl(0) = 1


                    End If
                Else
                    l_PrgF_End(0) = 1
                    l_PrgF_End(1) = 1
                    l_PrgF_End(2) = 1
                    l_PrgF_End(3) = 1

                    l_PrgF_In(0) = 1
                    l_PrgF_In(1) = 1
                    l_PrgF_In(2) = 1
                    l_PrgF_In(3) = 1

                    l_Prgf_Ctrl(0) = 1

                End If
            Else
                ' When UnitOfMeasure does not match, the batch runs unconditionally and there is
                ' no day or file check.
                Data.BatchRunner.RunUnorderedBatch("", True)

                l_PrgF_End(0) = sx_GetDouble("CM->EF_RIBASSO")
                l_PrgF_End(1) = sx_GetDouble("CM->EF_AUMENTO")
                l_PrgF_End(2) = sx_GetDouble("CM->EF_CLASSE_1")
                l_PrgF_End(3) = sx_GetDouble("CM->EF_CLASSE_2")

                l_PrgF_In(0) = sx_GetDouble("CM->EF_CLASSE_3")
                l_PrgF_In(1) = sx_GetDouble("CM->EF_CLASSE_4")
                l_PrgF_In(2) = sx_GetDouble("CM->EF_QTMIN")
                l_PrgF_In(3) = sx_GetDouble("CM->EF_QTMAX")

                l_Prgf_Ctrl(0) = sx_GetDouble("CM->EF_arrotf")
                sx_Close()
            End If

            ' Each pass's mode is 16 plus the pass index. For example, pass 3 uses mode 19 and
            ' starts from l_PrgF_End(2).
            l_PrgFm_ctrl = 16
            For l_Ciclo = 0 To 8
                l_PrgFm_End = l_PrgFm_ctrl + l_Ciclo
                l_Esito = 0
                ModeRouting.ModeRouter.ApplyMode(l_PrgFm_End, l_Esito, Resources2.StringTable.GetString2(70))
                ' A result of 3 closes every area and ends the routine, leaving later passes
                ' unrun. Any other result carries on with this pass.
                If l_Esito = 3 Then

                    sx_CloseAll()
                    Exit Sub
                End If
                sx_Select(Data.BatchRunner.Setting144)

                ' Setting the order and going to the top before the loop makes the numbering
                ' follow the "UNIQUE" tag from its first record.
                sx_SetOrder(sx_TagArea("UNIQUE"))

                sx_GoTop()

                Select Case l_Ciclo
                    Case 0
                        l_Valore = l_Prgf_Ctrl(0)
                    Case 1
                        l_Valore = l_PrgF_End(0)
                    Case 2
                        l_Valore = l_PrgF_End(1)
                    Case 3
                        l_Valore = l_PrgF_End(2)
                    Case 4
                        l_Valore = l_PrgF_End(3)
                    Case 5
                        l_Valore = l_PrgF_In(0)
                    Case 6
                        l_Valore = l_PrgF_In(1)
                    Case 7
                        l_Valore = l_PrgF_In(2)
                    Case 8
                        l_Valore = l_PrgF_In(3)
                    Case Else
                        l_Valore = 1
                End Select

                ' Each record gets the current value and then the value rises by one. A start of 5
                ' over three records writes 5, 6 and 7.
                Do While Not sx_Eof()
                    ' The area is reselected on every iteration, so each replace and skip acts on
                    ' the same area.
                    sx_Select(Data.BatchRunner.Setting144)

                    sx_Replace("GI->NS_PREZZO", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatNumber(l_Valore)))

                    sx_Skip(1)
                    l_Valore = l_Valore + 1
                Loop
                ' Each pass reselects and closes its area before the next mode is applied.
                sx_Select(Data.BatchRunner.Setting144)
                sx_Close()


            Next

        Catch ex As Exception
            ' All areas are closed before the message, so no area stays open whichever step
            ' failed.
            sx_CloseAll()
            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1226660))
        End Try

    End Sub
End Module
End Namespace
