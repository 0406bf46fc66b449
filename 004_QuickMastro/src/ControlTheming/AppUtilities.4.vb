' Fills a statement grid by walking the alpha cursor's records, keeping a running net balance per
' group and adding one grid row for each group whose net is non-zero, while a progress dialog
' shows how far the scan has got. The scan starts at a key built from the session's CurrencyCode
' value and falls back to the first record. Each record's values come from
' MX_Estrai_Dati_Riga_Zero plus direct cursor reads. A record with TipoGE 11 closes a group, emits
' its row and resets the balance. A last row is added before the work areas and the dialog are
' closed.
Imports Apollo.ApolloAPI
Imports Data
Imports Resources2

Namespace ControlTheming
Partial Module AppUtilities
    ''' <summary>
    ''' DbAppo is only appended to and never cleared, so any rows it already holds stay above the
    ''' new ones.
    ''' </summary>
    Public Sub FillStatementGrid(ByRef DbAppo As UC_FLEXGRID.UC_DataGridView)
        Dim Formatter = New QuickMastro.DateFormatter

        Dim iDare, iAvere As Decimal
        Dim CodiceControllo As String
        Dim Importo As String
        Call Formatting.AmountFormatter.RebuildRecordFile()
        Dim Nominativo As String

        Dim TipoGE As Integer
        ' DtInizio and DtFine come from the session's CurrencyCode and CurrencySymbol values and
        ' go to the row extractor; DtInizio also builds the start key below.
        Dim DtInizio As String = SessionState.AppState.CurrencyCode
        Dim DtFine As String = SessionState.AppState.CurrencySymbol

        BatchRunner.OpenReportTertiaryTable("", True)
        sx_GoTop()

        BatchRunner.ScanAlphaTags("", True)
        ' Rec is the record count of the cursor just opened and is the denominator of the progress
        ' percentage.
        Dim Rec = sx_RecCount()

        ' Characters 7–10, 4–5 and 1–2 of DtInizio are joined into one key. Without an exact match
        ' the seek retries with the first two parts, then the first part alone, and finally starts
        ' from the top.
        If (sx_Seek(Mid(DtInizio, 7, 4) & Mid(DtInizio, 4, 2) & Mid(DtInizio, 1, 2)) = 0) Then
            If (sx_Seek(Mid(DtInizio, 7, 4) & Mid(DtInizio, 4, 2)) = 0) Then
                If (sx_Seek(Mid(DtInizio, 7, 4)) = 0) Then
                    sx_GoTop()
                End If
            End If
        End If

        Dim V = 0
        Dim Appo1 As Integer
        Dim Z As Integer = 1
        Dim cm As New ProgressDialogs.ProgressForm
        cm.labeltop.Text = StringTable.GetString2(1327682)
        cm.Text = StringTable.GetString2(130072)
        cm.ProgressBar.Value = 1
        cm.labelfondo.Text = Str(Int((cm.ProgressBar.Value / cm.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
        cm.Show()
        cm.Refresh()
        Dim Data As String

        Dim iBilancia As Decimal = 0
        Dim iManca As Decimal = 0

        Dim Riga As String = Space(5)

        Do
            ' The percentage is recomputed on each pass after the first and clamped to 1..100. For
            ' example, Z = 3 of Rec = 200 gives Int(1.5) = 1. The dialog is redrawn only when the
            ' whole-number percent changes.
            If Z > 1 Or Appo1 <> V Then
                V = Int((Z / Rec) * 100)
                If V = 0 Then V = 1
                If V > 100 Then V = 100

                If Appo1 <> V Then
                    cm.ProgressBar.Maximum = 100
                    cm.ProgressBar.Value = V
                    cm.labeltop.Text = StringTable.GetString2(190796)

                    cm.labelfondo.Text = Str(Int((cm.ProgressBar.Value / cm.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
                    Appo1 = V
                    cm.Show()
                    cm.Refresh()
                End If
            End If

            sx_Select(BatchRunner.AlphaCursor)

            If sx_Eof() <> 0 Then Exit Do
            ' Per-record buffers are reset to fixed-width blanks so each record starts from blank
            ' values.
            Data = Space(8)
            CodiceControllo = Space(8)
            Dim AppoDare As Decimal = 0
            Dim IndicatoreImporto As Integer = 0
            Dim Segno = StringTable.GetString2(480)
            Dim Descrizione = Space(25)
            Dim Cont = Space(7)
            Dim DescConto = Space(25)
            Dim Nominativo1 = Space(25)
            Dim Autorizzazione = StringTable.GetString2(360)
            Dim SedeDec = StringTable.GetString2(480)

            If Not sx_Eof() Then

                ' The locals passed here are read afterwards as the current record's date, code,
                ' amount, sign, amount indicator, TipoGE and account; Descrizione, Nominativo and
                ' Riga are then overwritten from the cursor.
                Call RecordStore.RecordLoader.MX_Estrai_Dati_Riga_Zero(Data, CodiceControllo, Descrizione, AppoDare, Segno, Riga, IndicatoreImporto, DtInizio, DtFine, TipoGE, Cont, Nominativo1, Nominativo, SedeDec)

                sx_Select(BatchRunner.AlphaCursor)
                Autorizzazione = sx_GetString(StringTable.GetString2(318028))

                Dim cac3 = sx_GetString(StringTable.GetString2(134854))
                Riga = Formatting.AmountFormatter.NormalizeTextSafe(cac3)

                Descrizione = sx_GetString(StringTable.GetString2(132866))
                Nominativo = sx_GetString(StringTable.GetString2(134900))
                ' Inserts the separator string after the 2nd and 4th characters, giving a 2-2-4
                ' layout; Data is reshaped the same way.
                CodiceControllo = Mid(CodiceControllo, 1, 2) & StringTable.GetString2(666) & Mid(CodiceControllo, 3, 2) & StringTable.GetString2(666) & Mid(CodiceControllo, 5, 4)

                Data = Mid(Data, 1, 2) & StringTable.GetString2(666) & Mid(Data, 3, 2) & StringTable.GetString2(666) & Mid(Data, 5, 4)

                ' A record with IndicatoreImporto 0 leaves the balance untouched. When its TipoGE
                ' is 11 it closes the group here, and this path skips one more Nominativo value
                ' than the later one.
                If IndicatoreImporto = 0 Then

                    If TipoGE = 11 Then
                        If Math.Round(iManca, 2) <> Math.Round(iBilancia, 2) Then

                            Importo = Formatter.Format(Math.Abs(iManca - iBilancia), StringTable.GetString2(554766))

                            If Trim(Nominativo) = StringTable.GetString2(265920) Or Trim(Nominativo) = StringTable.GetString2(515286) Then
                            Else
                                DbAppo.AddItem(StringTable.GetString2(1327766) & Importo & StringTable.GetString2(1327816) & Riga & StringTable.GetString2(1327860) & Nominativo & StringTable.GetString2(480) & Descrizione, -1)
                            End If
                        End If

                        Riga = Space(5)

                        iBilancia = 0
                        iManca = 0

                        sx_Select(BatchRunner.AlphaCursor)
                        sx_Skip(1)

                        Z = Z + 1
                    End If
                    Continue Do
                End If

                ' A negative amount is stored as its absolute value with the sign code flipped, so
                ' the balancing below only sees non-negative amounts.
                If AppoDare < 0 Then
                    AppoDare = Math.Abs(AppoDare)
                    If Segno = StringTable.GetString2(64) Then
                        Segno = StringTable.GetString2(46)
                    Else
                        Segno = StringTable.GetString2(64)
                    End If
                End If

                ' iManca and iBilancia hold one net balance, with at most one of them non-zero. An
                ' amount on the same side adds to it; an amount on the opposite side is
                ' subtracted, crossing sides if larger and zeroing both if equal. For example,
                ' iBilancia = 100, then 30 with sign 64, leaves iBilancia = 70; then 150 with sign
                ' 64 gives iManca = 80.
                If iManca = 0 And iBilancia = 0 Then
                    If Segno = StringTable.GetString2(64) Then
                        iManca = AppoDare
                        iBilancia = 0
                    Else
                        iBilancia = AppoDare
                        iManca = 0
                    End If
                Else
                    If Segno = StringTable.GetString2(64) Then
                        If iBilancia = 0 Then
                            iManca = Math.Round(iManca + AppoDare, 2)
                            iBilancia = 0
                        Else
                            If iBilancia > AppoDare Then
                                iBilancia = Math.Round(iBilancia - AppoDare, 2)
                                iManca = 0
                            Else
                                iManca = Math.Round(AppoDare - iBilancia, 2)
                                iBilancia = 0
                            End If
                        End If
                    Else
                        If iManca = 0 Then
                            iBilancia = Math.Round(iBilancia + AppoDare, 2)
                            iManca = 0
                        Else
                            If iManca > AppoDare Then
                                iManca = Math.Round(iManca - AppoDare, 2)
                                iBilancia = 0
                            Else
                                iBilancia = Math.Round(AppoDare - iManca, 2)
                                iManca = 0
                            End If
                        End If
                    End If
                End If

                sx_Select(BatchRunner.ReportTertiaryTableArea)
                ' Looks up the record's account in the tertiary table to fill DescConto; an
                ' account that is not found leaves it blank.
                If sx_Seek(Cont) <> 0 Then
                    DescConto = sx_GetString(StringTable.GetString2(44606)).Trim()
                Else
                    DescConto = Space(25)
                End If

                ' iAvere and iDare keep separate totals by sign across every record, unlike the
                ' per-group balance.
                If Segno = StringTable.GetString2(64) Then
                    iAvere = iAvere + AppoDare
                Else
                    iDare = iDare + AppoDare
                End If
            End If

            sx_Select(BatchRunner.AlphaCursor)

            ' TipoGE 11 closes a group. A non-zero net becomes one grid row showing its absolute
            ' amount, then Riga and the balance are reset and the cursor moves on. Z counts the
            ' records passed, for the progress bar.
            If TipoGE = 11 Then

                If Math.Round(iManca, 2) <> Math.Round(iBilancia, 2) Then
                    Importo = Formatter.Format(Math.Abs(iManca - iBilancia), StringTable.GetString2(554766))

                    If Trim(Nominativo) = StringTable.GetString2(265920) Then
                    Else
                        DbAppo.AddItem(StringTable.GetString2(1327766) & Importo & StringTable.GetString2(1327816) & Riga & StringTable.GetString2(1327860) & Nominativo & StringTable.GetString2(480) & Descrizione, -1)
                    End If
                End If

                Riga = Space(5)

                iBilancia = 0
                iManca = 0

                sx_Skip(1)

                Z = Z + 1
            End If

            If sx_Eof() <> 0 Then Exit Do
        Loop

        ' Adds a last row after the final record, then closes all open work areas and the progress
        ' dialog.
        DbAppo.AddItem(StringTable.GetString2(1327892), -1)

        sx_CloseAll()

        cm.Close()
    End Sub

End Module
End Namespace
