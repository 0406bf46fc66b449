' Walks every row of the source grid and, for each row whose code is resolved by
' FindMatchingEntry, matches or creates a record in the tertiary table. It may also rewrite the
' record for the same code under ThirdCursor2 from the row's columns. The header row of
' flexSourceHeader is read first to map known column titles into _columnIndexes slots 1 to 24, and
' every later read from FlexSource goes through those slots. The tables are opened up front by
' BatchRunner and switched with sx_Select, so each seek depends on which area and tag were
' selected just before it. Each row commits on its own, and a blocking mismatch closes all areas
' and shows a summary list while earlier rows stay written.
Imports Connections
Imports Data
Imports AmountTools
Imports ApolloFormatting
Imports Formatting
Imports CodeValues
Imports Resources2
Imports QuickMastro

Namespace AccountingImport
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects flexSourceHeader row 0 to hold the titles and FlexSource to hold data rows with the
    ''' same column positions. Every exit path, finished or aborted, calls sx_CloseAll before
    ''' leaving.
    ''' </summary>
    Private Sub ProcessGridRows()

        Dim w_tipo_anagrafica As String
        Dim w_richiesta As String
        Dim w_col24 As String
        Dim w_col15 As String
        Dim w_col18 As String
        Dim w_col19 As String
        Dim w_col20 As String
        Dim w_d19 As String
        Dim w_d18 As String
        Dim w_d17 As String
        Dim w_d16 As String
        Dim w_d15 As String
        Dim w_d14 As String
        Dim w_d13 As String
        Dim w_d12 As String
        Dim w_d11 As String
        Dim w_d10 As String
        Dim w_d9 As String
        Dim w_d8 As String
        Dim w_d7 As String
        Dim w_d6 As String
        Dim w_d5 As String
        Dim w_d4 As String
        Dim w_col17 As String
        Dim w_col16 As String
        Dim w_d3 As String
        Dim w_d2 As String
        Dim w_col11 As String
        Dim w_col23 As String
        Dim w_col10 As String
        Dim w_col12 As String
        Dim w_col13 As String
        Dim w_col14 As String
        Dim w_d1 As String
        Dim w_col22 As String
        Dim w_col09 As String
        Dim w_col08 As String
        Dim w_col07 As String
        Dim w_col06 As String
        Dim w_nuovo_progressivo As String
        Dim w_ragsoc_esistente As String
        Dim w_cf_archivio As String
        Dim w_piva_archivio As String
        Dim w_piva As String
        ' Starts empty because it goes into the summary line for every processed row, but it is
        ' only assigned inside the name-search loop.
        Dim w_tipo_archivio As String = ""
        Dim w_codliber4 As String = ""
        Dim w_codliber3 As String = ""
        Dim w_descr_tipo As String
        Dim w_ragsoc_archivio As String
        Dim w_radice As String
        Dim w_Chiave As String
        Dim w_prefisso As String
        Dim w_CodiceInterno As String
        Dim w_cf As String
        Dim w_tipoconto As String
        Dim w_codcliforn As String
        Dim w_descr3 As String

        Dim w_riga As Integer
        Dim w_UltimoValoreVisualizzato As Integer
        Dim w_UltimoValore As Integer
        Dim w_Ultimo As Integer
        Dim w_Colonna As Integer
        Dim w_indice As Integer

        '
        ' controlli colonna
        '
        Dim frmCheckColumnsMovimenti As New MessageLists.F_FinestraAttesa
        ' The summary form's grid is reset to two narrow columns before any row is added; the
        ' AddGridRow calls further down append to it.
        frmCheckColumnsMovimenti.FlexGrid.RowCount = 0
        frmCheckColumnsMovimenti.FlexGrid.Cols = 2
        frmCheckColumnsMovimenti.FlexGrid.ColWidth(0) = 300
        frmCheckColumnsMovimenti.FlexGrid.ColWidth(1) = 300
        frmCheckColumnsMovimenti.FlexGrid.ExtendLastCol = False

        frmCheckColumnsMovimenti.Text = StringTable.GetString2(189472)

        CheckIndexTags()

        ' The report target text is passed here, while every exit path below calls RunProcess with
        ' an empty string after closing all areas.
        LicenseVerifier.RunProcess(SessionState.AppState.ReportTargetText, True, False, False)
        ' The three tables used by every later sx_Select are opened before any row is read, each
        ' named by the same string entry.
        BatchRunner.OpenReportOutputTextTable(StringTable.GetString2(70), True)
        BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
        BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)

        ' Every slot starts at -1, meaning the column is absent. Slot 0 and slots 25 to 50 are
        ' never filled by the header scan, so they stay -1.
        For w_indice = 0 To 50
            _columnIndexes(w_indice) = -1
        Next

        Dim w_maxRow As Integer
        Dim wAggiornaCf As Boolean
        Dim w_CodiceInterno_CS As String = ""
        Dim w_codliber1 As String = ""
        Dim w_codliber2 As String = ""
        Dim w_ragsoc1 As String = ""
        Dim w_descr2 As String = ""
        Dim w_punto As String
        Dim W_NomeCli As String
        Dim w_tipo_conto As String
        Dim w_CodCF As String = ""
        Dim w_Aggiorna_anagrafica As Boolean
        Dim w_NuovoConto As Boolean

        '
        ' Controllo colonne da importare
        '
        With flexSourceHeader
            ' Maps each header title to a fixed slot. A title matched by no Case leaves its column
            ' unused, and if two columns carry the same title the later one wins because it
            ' overwrites the slot. Slots 1 and 2 are read later with no -1 check, so the code
            ' relies on both titles being present.
            For w_Colonna = 0 To .Cols - 1

                w_indice = 0

                Select Case .TextMatrix(0, w_Colonna)

                    Case StringTable.GetString2(580144)
                        _columnIndexes(1) = w_Colonna

                    Case StringTable.GetString2(580220)
                        _columnIndexes(2) = w_Colonna

                    Case StringTable.GetString2(460640)
                        _columnIndexes(3) = w_Colonna

                    Case StringTable.GetString2(460652)
                        _columnIndexes(4) = w_Colonna

                    Case StringTable.GetString2(580298)
                        _columnIndexes(5) = w_Colonna

                    Case StringTable.GetString2(193824)
                        _columnIndexes(6) = w_Colonna

                    Case StringTable.GetString2(460734)
                        _columnIndexes(7) = w_Colonna

                    Case StringTable.GetString2(580324)
                        _columnIndexes(8) = w_Colonna

                    Case StringTable.GetString2(4880)
                        _columnIndexes(9) = w_Colonna

                    Case StringTable.GetString2(132118)
                        _columnIndexes(10) = w_Colonna

                    Case StringTable.GetString2(132142)
                        _columnIndexes(11) = w_Colonna

                    Case StringTable.GetString2(580346)
                        _columnIndexes(12) = w_Colonna

                    Case StringTable.GetString2(580380)
                        _columnIndexes(13) = w_Colonna

                    Case StringTable.GetString2(580416)
                        _columnIndexes(14) = w_Colonna

                    Case StringTable.GetString2(580448)
                        _columnIndexes(15) = w_Colonna

                    Case StringTable.GetString2(9258)
                        _columnIndexes(16) = w_Colonna

                    Case StringTable.GetString2(132338)
                        _columnIndexes(17) = w_Colonna

                    Case StringTable.GetString2(9280)
                        _columnIndexes(18) = w_Colonna

                    Case StringTable.GetString2(9270)
                        _columnIndexes(19) = w_Colonna

                    Case StringTable.GetString2(85458)
                        _columnIndexes(20) = w_Colonna

                    Case StringTable.GetString2(580502)
                        _columnIndexes(21) = w_Colonna

                    Case StringTable.GetString2(580528)
                        _columnIndexes(22) = w_Colonna

                    Case StringTable.GetString2(132132)
                        _columnIndexes(23) = w_Colonna

                    Case StringTable.GetString2(580584)
                        _columnIndexes(24) = w_Colonna

                End Select
            Next
        End With

        '
        ' Inizializzazione ProgressBar
        '
        labeltop.Text = StringTable.GetString2(130008) &
                        Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) &
                        StringTable.GetString2(118050)
        ' The label above is built from the bar's value before this reset, so it reflects whatever
        ' the bar held on entry; Value is then set to 1 for the row loop.
        ProgressBar.Value = 1

        '
        ' Controllo
        '
        w_Ultimo = 1
        ' w_Ultimo is the current row index plus one, w_UltimoValore is the percentage just
        ' computed, and w_UltimoValoreVisualizzato is the one last shown. The bar is redrawn only
        ' when the shown percentage changes.
        w_UltimoValore = 0
        w_UltimoValoreVisualizzato = 0

        With FlexSource
            w_maxRow = .RowCount - 1
            For w_riga = 0 To .RowCount - 1
                ' On the first row w_Ultimo is 1 and both percentages are 0, so nothing is
                ' updated. From the second row on, the percentage is recomputed for every row.
                If w_Ultimo > 1 Or w_UltimoValoreVisualizzato <> w_UltimoValore Then
                    ' Share of rows reached, over w_maxRow + 1 rows. With 4 rows, row indexes 1, 2
                    ' and 3 give Int(2/4*100) = 50, then 75, then 100. With 300 rows, index 1
                    ' gives Int(2/300*100) = 0, which is raised to 1 below.
                    w_UltimoValore = Int((w_Ultimo / (w_maxRow + 1)) * 100)
                    If w_UltimoValore = 0 Then
                        w_UltimoValore = 1
                    End If
                    If w_UltimoValore > 100 Then
                        w_UltimoValore = 100
                    End If
                    ' Redrawing only on a change caps the Refresh calls at about one per whole
                    ' percent, so 10,000 rows cause about 100 redraws rather than 10,000.
                    If w_UltimoValore <> w_UltimoValoreVisualizzato Then

                        ProgressBar.Maximum = 100
                        ProgressBar.Value = w_UltimoValore

                        ' With Maximum fixed at 100 the computed figure equals Value. Str puts a
                        ' leading space before a positive number, and that space sits between the
                        ' two string-table parts.
                        labeltop.Text = StringTable.GetString2(130072) &
                                        Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) &
                                        StringTable.GetString2(118050)
                        w_UltimoValoreVisualizzato = w_UltimoValore
                        Me.Refresh()
                    End If
                End If

                ' The three outputs of FindMatchingEntry are cleared first. A blank code skips the
                ' call and leaves w_ragsoc1 empty, so the row is skipped instead of reusing the
                ' previous row's values.
                w_ragsoc1 = ""
                w_descr2 = ""
                w_descr3 = ""

                ' The code is trimmed and upper-cased before the lookup, and that cleaned form is
                ' written back into the grid cell for matched rows.
                w_codcliforn = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(1))))
                If w_codcliforn <> "" Then
                    Call FindMatchingEntry(w_codcliforn, w_ragsoc1, w_descr2, w_descr3)
                End If

                ' Starts as the type from the lookup. For a new account it is replaced by the type
                ' read from the output text table, and that value is the one written.
                w_tipoconto = w_descr2

                ' Only rows whose lookup filled w_ragsoc1 are processed. Any other row gets no
                ' summary line and no database change.
                If w_ragsoc1 <> "" Then

                    '
                    ' scrive il nuovo codice cliente/fornitore
                    '
                    .TextMatrix(w_riga, _columnIndexes(1)) = w_codcliforn

                    ' The name is column 2, plus column 3 when present, joined by string entry
                    ' 480, with each part trimmed, upper-cased and passed through
                    ' SanitizeUpperText. It is the key for every name comparison and the name
                    ' written to both tables.
                    W_NomeCli = AppHelpers.SanitizeUpperText(UCase(Trim(.TextMatrix(w_riga, _columnIndexes(2)))))
                    If _columnIndexes(3) > -1 Then
                        W_NomeCli = W_NomeCli & StringTable.GetString2(480) & AppHelpers.SanitizeUpperText(UCase(Trim(.TextMatrix(w_riga, _columnIndexes(3)))))
                    End If

                    '
                    ' definisce se si tratta di cliente o fornitore
                    '
                    w_punto = StringTable.GetString2(46)
                    ' The marker comes from the first character of w_ragsoc1 among four cases; any
                    ' other first character keeps the default entry 46. The checks below require
                    ' entry 46 for a row type of entry 58 and entry 94 for a row type of entry
                    ' 330.
                    Select Case Mid(w_ragsoc1, 1, 1)
                        Case StringTable.GetString2(16796)
                            w_punto = StringTable.GetString2(46)
                        Case StringTable.GetString2(16802)
                            w_punto = StringTable.GetString2(94)
                        Case StringTable.GetString2(46092)
                            w_punto = StringTable.GetString2(58)
                        Case StringTable.GetString2(44972)
                            w_punto = StringTable.GetString2(100)
                    End Select

                    ' The found code must be exactly three characters for a new internal code to
                    ' be built. It is also compared with the first three characters of stored
                    ' codes to decide whether a record belongs to it.
                    w_tipo_conto = w_descr2
                    w_CodCF = w_ragsoc1

                    ' Sixteen spaces stand for no tax code column; the two tests that follow trim
                    ' it, so this default counts as blank.
                    w_cf = Space(16)
                    If _columnIndexes(4) > -1 Then
                        w_cf = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(4))))
                    End If

                    ' Reset for each row and set True only for the two row types. It gates both
                    ' the type override on a new tertiary record and the rewrite under
                    ' ThirdCursor2.
                    w_Aggiorna_anagrafica = False

                    ' A row type that disagrees with the marker stops the whole import: all areas
                    ' are closed, two messages are shown and the summary form is opened. Rows
                    ' handled before this one stay committed.
                    If w_tipo_conto = StringTable.GetString2(58) And w_punto <> StringTable.GetString2(46) Then
                        Apollo.ApolloAPI.sx_CloseAll()
                        LicenseVerifier.RunProcess("", True, False, False)
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(151036) & W_NomeCli & StringTable.GetString2(151080), MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(130582), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        frmCheckColumnsMovimenti.Show()
                        Exit Sub
                    End If

                    ' Same rule for a row type of entry 330, which needs marker entry 94.
                    If w_tipo_conto = StringTable.GetString2(330) And w_punto <> StringTable.GetString2(94) Then
                        Apollo.ApolloAPI.sx_CloseAll()
                        LicenseVerifier.RunProcess("", True, False, False)
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(151036) & W_NomeCli & StringTable.GetString2(151174), MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(130582), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        frmCheckColumnsMovimenti.ShowDialog()
                        Exit Sub
                    End If

                    If w_tipo_conto = StringTable.GetString2(58) Or w_tipo_conto = StringTable.GetString2(330) Then
                        w_Aggiorna_anagrafica = True
                    End If

                    ' Defaults to allowing the rewrite under ThirdCursor2; only a declined
                    ' name-mismatch prompt below turns it off for this row.
                    wAggiornaCf = True

                    w_CodiceInterno = ""

                    ' A tax code on a row whose type is neither of the two stops the import, and
                    ' the message includes w_descr3 from the lookup.
                    If Trim(w_cf) <> "" And (w_tipo_conto <> StringTable.GetString2(58) And w_tipo_conto <> StringTable.GetString2(330)) Then
                        Apollo.ApolloAPI.sx_CloseAll()
                        LicenseVerifier.RunProcess("", True, False, False)
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(151036) & W_NomeCli & StringTable.GetString2(586210) & w_descr3 & StringTable.GetString2(586300), MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(130582), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        frmCheckColumnsMovimenti.ShowDialog()
                        Exit Sub
                    End If

                    ' Looks up an existing record by type prefix plus tax code, so the same tax
                    ' code gives a separate key for each of the two types. A hit supplies the
                    ' internal code to reuse; a miss leaves w_CodiceInterno empty and sends the
                    ' row to the name search below.
                    If Trim(w_cf) <> "" And (w_tipo_conto = StringTable.GetString2(58) Or w_tipo_conto = StringTable.GetString2(330)) Then

                        If w_tipo_conto = StringTable.GetString2(58) Then
                            w_prefisso = StringTable.GetString2(16796)
                        Else
                            w_prefisso = StringTable.GetString2(16802)
                        End If

                        w_Chiave = w_prefisso & w_cf

                        Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))

                        If Apollo.ApolloAPI.sx_Seek(w_Chiave) Then
                            w_CodiceInterno = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(103644)).Trim()
                            w_radice = Mid(w_CodiceInterno, 1, 3)
                            w_ragsoc_archivio = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31548)).Trim()

                            ' Both names are padded or cut to 50 characters, so only their first
                            ' 50 characters are compared. The prompt appears only when the names
                            ' differ and the found code's root is not this row's code. The reply
                            ' decides whether the record is rewritten; the found code is reused
                            ' either way.
                            If Mid(w_ragsoc_archivio & Space(50), 1, 50) <> Mid(W_NomeCli & Space(50), 1, 50) And w_CodCF <> w_radice Then
                                If w_tipo_conto = StringTable.GetString2(58) Then
                                    w_descr_tipo = StringTable.GetString2(130724)
                                Else
                                    w_descr_tipo = StringTable.GetString2(122776)
                                End If

                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(130742) & w_descr_tipo & StringTable.GetString2(1866) & W_NomeCli & StringTable.GetString2(130752) & w_ragsoc_archivio & StringTable.GetString2(130886), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                                    wAggiornaCf = True
                                Else
                                    wAggiornaCf = False
                                End If
                            Else
                                wAggiornaCf = True
                            End If
                        Else
                            w_CodiceInterno = ""
                        End If
                    End If

                    ' An existing code keeps its tertiary record as it stands: with w_NuovoConto
                    ' False the block starting "If w_NuovoConto" does not rewrite it, so its
                    ' balances and rates are not reset to 0.
                    If w_CodiceInterno <> "" Then

                        w_NuovoConto = False
                        w_CodiceInterno_CS = w_CodiceInterno

                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

                        ' Both areas are checked for the reused code. A missing record only
                        ' produces an information message and the row goes on; the rewrite further
                        ' down seeks again and appends under ThirdCursor2 when the code is still
                        ' absent.
                        If Apollo.ApolloAPI.sx_Seek(w_CodiceInterno_CS) = 0 Then
                            MsgBoxOverrides.MsgBox(StringTable.GetString2(131008) & w_CodiceInterno_CS & StringTable.GetString2(131100), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        End If

                        Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

                        If Apollo.ApolloAPI.sx_Seek(w_CodiceInterno_CS) = 0 Then
                            MsgBoxOverrides.MsgBox(StringTable.GetString2(131008) & w_CodiceInterno_CS & StringTable.GetString2(131160), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        End If

                    Else

                        ' No code came from the tax code, so the name tag is sought with the name
                        ' padded or cut to 45 characters.
                        w_NuovoConto = False

                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))

                        If Apollo.ApolloAPI.sx_Seek(Mid(W_NomeCli & Space(45), 1, 45)) Then
                            ' Walks the records reached by the name seek. A record with the same
                            ' name (first 50 characters), the same root and the same account type
                            ' is reused after the VAT and tax code checks. If the row's type is
                            ' neither of the two master types, a same-name, same-root record is
                            ' reused whatever its type. Reaching a different full name or EOF
                            ' asks for a new code.
                            Do
                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                w_CodiceInterno_CS = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532)).Trim()
                                w_ragsoc_archivio = UCase(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))).Trim()
                                w_tipo_archivio = UCase(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127542))).Trim()
                                w_radice = Mid(w_CodiceInterno_CS, 1, 3)

                                If Mid(w_ragsoc_archivio & Space(50), 1, 50) = Mid(W_NomeCli & Space(50), 1, 50) And w_CodCF = w_radice Then

                                    ' And binds tighter than Or in Visual Basic, so this reads as
                                    ' both of type entry 58, or both of type entry 330.
                                    If w_tipo_conto = StringTable.GetString2(58) And w_tipo_archivio = StringTable.GetString2(58) Or w_tipo_conto = StringTable.GetString2(330) And w_tipo_archivio = StringTable.GetString2(330) Then

                                        ' Tax code and VAT number are read again from the row,
                                        ' defaulting to 16 and 13 spaces, for comparison with the
                                        ' candidate's stored values.
                                        w_cf = Space(16)
                                        w_piva = Space(13)
                                        If _columnIndexes(4) > -1 Then
                                            w_cf = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(4))))
                                        End If
                                        If _columnIndexes(5) > -1 Then
                                            w_piva = Trim(.TextMatrix(w_riga, _columnIndexes(5)))
                                        End If

                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

                                        If Apollo.ApolloAPI.sx_Seek(w_CodiceInterno_CS) Then
                                            w_piva_archivio = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131222)).Trim()
                                            w_cf_archivio = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131230)).Trim()

                                            ' A VAT mismatch prompts only when both sides are
                                            ' non-blank and differ. Answering No closes everything
                                            ' and stops the import; Yes keeps this candidate.
                                            If Trim(w_piva) <> "" And w_piva_archivio <> "" Then
                                                If Trim(w_piva) <> w_piva_archivio Then
                                                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(131238) & w_CodiceInterno_CS & StringTable.GetString2(480) & w_ragsoc_archivio & StringTable.GetString2(131368) & w_piva & StringTable.GetString2(586426) & Space(7) & StringTable.GetString2(480) & W_NomeCli & StringTable.GetString2(131368) & w_piva_archivio & StringTable.GetString2(131434), MsgBoxStyle.YesNo Or MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                                                        Apollo.ApolloAPI.sx_CloseAll()
                                                        LicenseVerifier.RunProcess("", True, False, False)
                                                        frmCheckColumnsMovimenti.ShowDialog()
                                                        Exit Sub
                                                    End If
                                                End If
                                            End If

                                            ' The tax code check follows the same rule: it prompts
                                            ' only on two different values and stops the import on
                                            ' No.
                                            If w_cf <> "" And w_cf_archivio <> "" Then
                                                If Trim(w_cf) <> w_cf_archivio Then
                                                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(131238) & w_CodiceInterno_CS & StringTable.GetString2(480) & w_ragsoc_archivio & StringTable.GetString2(131368) & w_piva & StringTable.GetString2(131388) & Space(7) & StringTable.GetString2(480) & W_NomeCli & StringTable.GetString2(131368) & w_piva_archivio & StringTable.GetString2(131434), MsgBoxStyle.YesNo Or MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                                                        Apollo.ApolloAPI.sx_CloseAll()
                                                        LicenseVerifier.RunProcess("", True, False, False)
                                                        frmCheckColumnsMovimenti.ShowDialog()
                                                        Exit Sub
                                                    End If
                                                End If
                                            End If
                                        End If

                                        ' The tertiary area is selected again because the
                                        ' comparison switched to ThirdCursor2. The candidate found
                                        ' by the name seek becomes the row's code.
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        w_NuovoConto = False
                                        Exit Do
                                    End If

                                    ' For a row type outside the two, a record with the same name
                                    ' and root is taken with no type, VAT or tax code check.
                                    If w_tipo_conto <> StringTable.GetString2(330) And w_tipo_conto <> StringTable.GetString2(58) Then
                                        w_NuovoConto = False
                                        Exit Do
                                    End If
                                End If

                                ' Uses the full trimmed names, not the 50-character cut, so a
                                ' record matching only in its first 50 characters ends the search
                                ' and forces a new code. A record with the same full name but
                                ' another root or type moves on to the next record.
                                If w_ragsoc_archivio <> W_NomeCli Then
                                    w_NuovoConto = True
                                    Exit Do
                                End If

                                Apollo.ApolloAPI.sx_Skip(1)
                                If Apollo.ApolloAPI.sx_Eof() Then
                                    w_NuovoConto = True
                                    Exit Do
                                End If
                            Loop
                        Else
                            ' No record was found for this name, so a new account is needed.
                            w_NuovoConto = True
                        End If

                        If w_NuovoConto Then
                            ' A new code can only be built from a three-character w_CodCF; any
                            ' other length stops the import with a message naming the client.
                            If w_CodCF <> "" And Len(w_CodCF) = 3 Then

                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)

                                ' The three-character code must exist in the output text table,
                                ' whose four code fields and type are copied for the new record.
                                ' The seek uses whatever order is active on that area.
                                If Apollo.ApolloAPI.sx_Seek(w_CodCF) Then
                                    w_codliber1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131688)).Trim()
                                    w_codliber2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131700)).Trim()
                                    w_codliber3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(151282)).Trim()
                                    w_codliber4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(151304)).Trim()
                                    w_tipoconto = UCase(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(586474))).Trim()

                                    ' Candidate codes are w_CodCF followed by a progressive, which
                                    ' starts from entry 131712 and is read back as characters 4 to
                                    ' 7.
                                    w_CodiceInterno_CS = w_CodCF & StringTable.GetString2(131712)

                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

                                    ' Tries codes in turn. A free code gets a blank record
                                    ' appended with that code, a record whose name equals entry
                                    ' 127722 is taken over, and any other taken code moves on to
                                    ' the next progressive. On both exits the tertiary area's
                                    ' current record is the one the writes below fill.
                                    Do
                                        If Not Apollo.ApolloAPI.sx_Seek(w_CodiceInterno_CS) Then
                                            Apollo.ApolloAPI.sx_AppendBlank()
                                            ' The code is stored right after the append, so a
                                            ' later seek by code for this or a following row finds
                                            ' the new record.
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(127532), 1024, ByteConverter.ToDefaultBytes(w_CodiceInterno_CS))
                                            Exit Do
                                        End If

                                        w_ragsoc_esistente = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606)).Trim()
                                        If w_ragsoc_esistente = StringTable.GetString2(127722) Then
                                            Exit Do
                                        End If

                                        ' The next progressive comes from the four characters
                                        ' after the root. A result whose Val is -1 stops the
                                        ' import without a message.
                                        w_nuovo_progressivo = AmountFormatter.IncrementNumber(Mid(w_CodiceInterno_CS, 4, 4), False)
                                        If Val(w_nuovo_progressivo) = -1 Then
                                            Apollo.ApolloAPI.sx_CloseAll()
                                            LicenseVerifier.RunProcess("", True, False, False)
                                            frmCheckColumnsMovimenti.ShowDialog()
                                            Exit Sub
                                        End If

                                        w_CodiceInterno_CS = w_CodCF & w_nuovo_progressivo
                                    Loop
                                Else
                                    ' A root missing from the output text table stops the import
                                    ' with a message naming it.
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    LicenseVerifier.RunProcess("", True, False, False)
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(131724) & w_CodCF & StringTable.GetString2(131766), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                    frmCheckColumnsMovimenti.ShowDialog()
                                    Exit Sub
                                End If
                            Else
                                Apollo.ApolloAPI.sx_CloseAll()
                                LicenseVerifier.RunProcess("", True, False, False)
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(131890) & W_NomeCli & StringTable.GetString2(131986), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                frmCheckColumnsMovimenti.ShowDialog()
                                Exit Sub
                            End If
                        End If
                    End If

                    ' The earlier branches can leave the primary area selected. The replaces below
                    ' act on the current record of the tertiary area: the one found or appended by
                    ' the code loop for a new account.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)

                    ' One summary line for each processed row: code, marker, row type, stored type
                    ' and name, joined by string entries.
                    frmCheckColumnsMovimenti.AddGridRow(w_CodiceInterno_CS & StringTable.GetString2(480) & w_punto & StringTable.GetString2(480) & w_tipo_conto & StringTable.GetString2(480) & w_tipo_archivio & StringTable.GetString2(11550) & W_NomeCli, "", False)

                    ' The current record here is the one chosen by the code loop; its name is set
                    ' and its numeric fields are zeroed.
                    If w_NuovoConto Then
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(44606), 1024, ByteConverter.ToDefaultBytes(AppHelpers.SanitizeUpperText(UCase(W_NomeCli))))
                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127554), 0)
                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127564), 0)
                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), 0)
                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), 0)
                        ' The type copied from the output text table is written first. For the two
                        ' row types it is then replaced by the row's own type, so the stored type
                        ' matches the row.
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(w_tipoconto))
                        If w_Aggiorna_anagrafica Then
                            If w_tipo_conto = StringTable.GetString2(58) Then
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(58)))
                            Else
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(330)))
                            End If
                        End If
                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127594), 0)
                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127614), 0)
                        ' The first two codes are read from fields with different names from the
                        ' ones they are written to; the last two use the same field names.
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(w_codliber1))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(w_codliber2))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(151282), 1024, ByteConverter.ToDefaultBytes(w_codliber3))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(151304), 1024, ByteConverter.ToDefaultBytes(w_codliber4))
                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(132046), 0)
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132070), 1024, ByteConverter.ToDefaultBytes(""))
                        ' Each row commits its own changes, so a stop on a later row does not undo
                        ' this one.
                        Apollo.ApolloAPI.sx_Commit()
                    End If

                    ' Rewrites only for the two row types, and only when the name-mismatch prompt
                    ' was not declined. Every variable is cleared first, so a missing column
                    ' writes an empty value.
                    If w_Aggiorna_anagrafica And wAggiornaCf Then

                        w_piva = ""
                        w_col06 = ""
                        w_col07 = ""
                        w_col08 = ""
                        w_col09 = ""
                        w_cf = ""
                        w_col22 = ""
                        w_d1 = ""
                        w_col14 = ""
                        w_col13 = ""
                        w_col12 = ""
                        w_col10 = ""
                        w_col23 = ""
                        w_col11 = ""
                        w_d2 = ""
                        w_d3 = ""
                        w_col16 = ""
                        w_col17 = ""
                        w_d4 = ""
                        w_d5 = ""
                        w_d6 = ""
                        w_d7 = ""
                        w_d8 = ""
                        w_d9 = ""
                        w_d10 = ""
                        w_d11 = ""
                        w_d12 = ""
                        w_d13 = ""
                        w_d14 = ""
                        w_d15 = ""
                        w_d16 = ""
                        w_d17 = ""
                        w_d18 = ""
                        w_d19 = ""
                        w_col20 = ""
                        w_col19 = ""
                        w_col18 = ""
                        w_col15 = ""
                        w_col24 = ""
                        w_richiesta = ""

                        ' Columns are read only when their slot is set. Text is trimmed and
                        ' upper-cased, except VAT, which is only trimmed, and columns 10 and 17,
                        ' which go through NormalizeDateString.
                        If _columnIndexes(4) > -1 Then
                            w_cf = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(4))))
                        End If
                        If _columnIndexes(5) > -1 Then
                            w_piva = Trim(.TextMatrix(w_riga, _columnIndexes(5)))
                        End If
                        If _columnIndexes(14) > -1 Then
                            w_col14 = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(14))))
                        End If
                        If _columnIndexes(6) > -1 Then
                            w_col06 = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(6))))
                        End If
                        If _columnIndexes(7) > -1 Then
                            w_col07 = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(7))))
                        End If
                        If _columnIndexes(8) > -1 Then
                            w_col08 = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(8))))
                        End If
                        If _columnIndexes(9) > -1 Then
                            w_col09 = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(9))))
                        End If
                        If _columnIndexes(22) > -1 Then
                            w_col22 = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(22))))
                        End If
                        If _columnIndexes(10) > -1 Then
                            w_col10 = AppHelpers.NormalizeDateString(.TextMatrix(w_riga, _columnIndexes(10)))
                        End If
                        If _columnIndexes(23) > -1 Then
                            w_col23 = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(23))))
                        End If
                        If _columnIndexes(24) > -1 Then
                            w_col24 = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(24))))
                        End If
                        If _columnIndexes(11) > -1 Then
                            w_col11 = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(11))))
                        End If
                        If _columnIndexes(13) > -1 Then
                            w_col13 = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(13))))
                        End If
                        If _columnIndexes(12) > -1 Then
                            w_col12 = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(12))))
                        End If
                        If _columnIndexes(16) > -1 Then
                            w_col16 = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(16))))
                        End If
                        If _columnIndexes(17) > -1 Then
                            w_col17 = AppHelpers.NormalizeDateString(.TextMatrix(w_riga, _columnIndexes(17)))
                        End If
                        If _columnIndexes(15) > -1 Then
                            w_col15 = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(15))))
                        End If
                        If _columnIndexes(20) > -1 Then
                            w_col20 = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(20))))
                        End If
                        If _columnIndexes(19) > -1 Then
                            w_col19 = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(19))))
                        End If
                        If _columnIndexes(18) > -1 Then
                            w_col18 = UCase(Trim(.TextMatrix(w_riga, _columnIndexes(18))))
                        End If

                        ' Computed from columns 8 and 7 only when both are present; otherwise it
                        ' is written empty.
                        If w_col07 <> "" And w_col08 <> "" Then
                            w_richiesta = AppHelpers.RunRequest(False, w_col08, w_col07)
                        End If

                        ' w_tipo_anagrafica comes from the VAT number and tax code. VAT alone
                        ' gives entry 46092, and neither gives entry 16796. With a tax code whose
                        ' first character is not entry 1580 and has Val 0, such as a letter or 0,
                        ' VAT gives entry 44972 and no VAT gives entry 16796. With any other tax
                        ' code, no VAT gives entry 46104 and VAT gives entry 46092.
                        w_tipo_anagrafica = StringTable.GetString2(16796)
                        If Trim(w_piva) <> "" Then
                            w_tipo_anagrafica = StringTable.GetString2(46092)
                        End If

                        If Trim(w_cf) <> "" Then
                            If Mid(w_cf, 1, 1) <> StringTable.GetString2(1580) And Val(Mid(w_cf, 1, 1)) = 0 Then
                                If Trim(w_piva) <> "" Then
                                    w_tipo_anagrafica = StringTable.GetString2(44972)
                                Else
                                    w_tipo_anagrafica = StringTable.GetString2(16796)
                                End If
                            Else
                                If Trim(w_piva) = "" Then
                                    w_tipo_anagrafica = StringTable.GetString2(46104)
                                Else
                                    w_tipo_anagrafica = StringTable.GetString2(46092)
                                End If
                            End If
                        End If

                        ' The record for the row's code is found or appended under ThirdCursor2,
                        ' then every field is written, including the code itself, so an appended
                        ' blank record ends up keyed.
                        Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

                        If Not Apollo.ApolloAPI.sx_Seek(w_CodiceInterno_CS) Then
                            Apollo.ApolloAPI.sx_AppendBlank()
                        End If

                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(103644), 1024, ByteConverter.ToDefaultBytes(w_CodiceInterno_CS))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31548), 1024, ByteConverter.ToDefaultBytes(W_NomeCli))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31592), 1024, ByteConverter.ToDefaultBytes(w_piva))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31608), 1024, ByteConverter.ToDefaultBytes(w_col06))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31624), 1024, ByteConverter.ToDefaultBytes(w_col07))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31632), 1024, ByteConverter.ToDefaultBytes(w_col08))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31616), 1024, ByteConverter.ToDefaultBytes(w_col09))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94020), 1024, ByteConverter.ToDefaultBytes(w_col24))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94174), 1024, ByteConverter.ToDefaultBytes(w_tipo_anagrafica))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31600), 1024, ByteConverter.ToDefaultBytes(w_cf))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94182), 1024, ByteConverter.ToDefaultBytes(UCase(w_col22)))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31566), 1024, ByteConverter.ToDefaultBytes(w_d1))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31582), 1024, ByteConverter.ToDefaultBytes(UCase(w_col14)))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132088), 1024, ByteConverter.ToDefaultBytes(UCase(w_col13)))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132102), 1024, ByteConverter.ToDefaultBytes(UCase(w_col12)))
                        ' Dates are written only when non-blank, so a stored date survives a row
                        ' without one; every other field is overwritten whether blank or not.
                        If w_col10.Trim() <> "" Then
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132118), 1024, ByteConverter.ToDefaultBytes(w_col10))
                        End If
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132132), 1024, ByteConverter.ToDefaultBytes(w_col23))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132142), 1024, ByteConverter.ToDefaultBytes(w_col11))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132162), 1024, ByteConverter.ToDefaultBytes(w_d2))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132184), 1024, ByteConverter.ToDefaultBytes(w_d3))
                        ' Column 16 is passed through DataHelper.EncodeField before it is stored.
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(9258), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(w_col16)))
                        If w_col17.Trim() <> "" Then
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132338), 1024, ByteConverter.ToDefaultBytes(w_col17))
                        End If
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132194), 1024, ByteConverter.ToDefaultBytes(w_d4))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132216), 1024, ByteConverter.ToDefaultBytes(w_d5))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132238), 1024, ByteConverter.ToDefaultBytes(w_d6))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132260), 1024, ByteConverter.ToDefaultBytes(w_d7))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132282), 1024, ByteConverter.ToDefaultBytes(w_d8))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132296), 1024, ByteConverter.ToDefaultBytes(w_d9))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132310), 1024, ByteConverter.ToDefaultBytes(w_d10))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132324), 1024, ByteConverter.ToDefaultBytes(w_d11))
                        ' This field and the w_d fields are never filled from the row, so
                        ' rewriting an existing record leaves them empty.
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(85936), 1024, ByteConverter.ToDefaultBytes(""))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94300), 1024, ByteConverter.ToDefaultBytes(w_d12))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91178), 1024, ByteConverter.ToDefaultBytes(w_d13))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91198), 1024, ByteConverter.ToDefaultBytes(w_d14))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94042), 1024, ByteConverter.ToDefaultBytes(w_d15))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94084), 1024, ByteConverter.ToDefaultBytes(w_d16))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94108), 1024, ByteConverter.ToDefaultBytes(w_d17))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94064), 1024, ByteConverter.ToDefaultBytes(w_d18))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94212), 1024, ByteConverter.ToDefaultBytes(UCase(w_d19)))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(85458), 1024, ByteConverter.ToDefaultBytes(w_col20))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(9270), 1024, ByteConverter.ToDefaultBytes(w_col19))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(9280), 1024, ByteConverter.ToDefaultBytes(w_col18))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94190), 1024, ByteConverter.ToDefaultBytes(UCase(w_col15)))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(299586), 1024, ByteConverter.ToDefaultBytes(w_richiesta))
                        Apollo.ApolloAPI.sx_Commit()
                    End If
                End If

                ' Every row ends with the tertiary area selected, whichever branch ran.
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                w_Ultimo += 1
            Next

            ' Closes all areas once every row is done, just as each early exit does.
            Apollo.ApolloAPI.sx_CloseAll()
        End With

        ' Two closing lines mark a finished run. The form is then shown modally, so the method
        ' returns only after the user closes it.
        frmCheckColumnsMovimenti.AddGridRow(StringTable.GetString2(586482), "", False)
        frmCheckColumnsMovimenti.AddGridRow(StringTable.GetString2(586522), "", False)

        frmCheckColumnsMovimenti.ShowDialog()
    End Sub
End Class
End Namespace
