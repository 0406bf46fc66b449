' Clears out the stored data of the document shown in the form once the user confirms, and
' reverses its effect on balances. ApplyChanges drives the whole sequence. It checks that the
' document is not in use and is not closed, deducts balances, and deletes the header rows keyed by
' the invoice number. It then hands the linked rows to CollectDistinctEntries, clears product
' codes in the current and previous archive, rebuilds balances, and finally calls
' RemoveReceiptRecord. ActionMode (1 to 4) picks which table family every step opens, and
' ClientNote/ArchiveKey are switched between archives and then restored.
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace Invoicing10
Partial Friend Class InvoiceForm
    Inherits Form
#Region "VARIABILI_DOCUMENTI"
#End Region

    ''' <summary>
    ''' Runs only while cmdOK is visible. Every early exit after confirmation resets
    ''' _suppressWarnings, but anything already deleted or committed before that exit stays written.
    ''' </summary>
    Private Sub ApplyChanges()
        If cmdOK.Visible Then
            Dim Doc As String
            Dim Dv As String
            Dim il As Integer
            Dim isdir As String
            Dim recper As String
            Dim Err_Tran As String
            Dim codErr As Integer
            ' ActionMode formatted with "0", so mode 3 becomes "3". The same single-digit prefix
            ' is reused for the row filter, the link key and the receipt key below.
            Dim tipo As String = ActionMode.ToString("0")
            Dim numero As String = InvoiceNumberBox.Text
            Dim dataDoc As String

            dataDoc = txtDataDoc.Text
            ' A non-empty message means the document cannot be touched right now. The message is
            ' shown and nothing has been opened or changed yet.
            Err_Tran = Lookup.ScheduleHelper.CheckDocumentInUse(numero, tipo, codErr, dataDoc)
            If Err_Tran <> "" Then
                MsgBoxOverrides.MsgBox(Err_Tran, MsgBoxStyle.Critical, "ATTENZIONE !!!")
                Exit Sub
            End If
            ' DefaultButton2 makes Cancel the default, so pressing Enter aborts without changes.
            If MsgBoxOverrides.MsgBox("Salvo il documento ???", MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "ATTENZIONE !!!") = MsgBoxResult.Cancel Then Exit Sub
            ' Set for the duration of the update and cleared on every exit path below.
            _suppressWarnings = True
            ' Modes 1 to 4 each open their own header table. Any other value opens nothing, and
            ' the following query then runs on whatever area is current.
            Select Case ActionMode
                Case 1
                    Data.BatchRunner.OpenReportExtraColumnAETable("", True)
                Case 2
                    Data.BatchRunner.OpenReportExtraColumnAATable("", True)
                Case 3
                    Data.BatchRunner.OpenReportExtraColumnASTable("", True)
                Case 4
                    Data.BatchRunner.OpenReportExtraColumnATTable("", True)
            End Select
            '--------------------------------------------------------------
            isdir = SessionState.AppState.CurrencyCode
            ' Takes characters 1-2, 4-5 and 7-10 of CurrencyCode and wraps them in "dta" markers.
            ' For example, "ab/cd/efgh" becomes "dtaab/cd/efghdta", which is quoted into the
            ' CTON(...,3) filter.
            recper = "dta" & Mid(isdir, 1, 2) & "/" & Mid(isdir, 4, 2) & "/" & Mid(isdir, 7, 4) & "dta"

            Dim comando As String
            comando = "query for " & Chr(34) & " (Data=CTON(" & Chr(39) & recper & Chr(39) & ",3)) " & Chr(34)
            Dim ErrAlias As Integer
            Dim qurcount As Integer
            ErrAlias = sx_Query(comando)
            qurcount = sx_QueryRecCount()
            ' Moves to the last matching record, so the number and status checks below look only
            ' at that record.
            sx_GoBottom()
            ' No match means there is nothing to update. All areas are closed and the method ends
            ' quietly.
            If sx_Eof() <> 0 Then
                _suppressWarnings = False
                sx_CloseAll()
            Else
                Dim NumFT As String
                Dim Tipido As String
                NumFT = Trim(sx_GetString("Numero"))
                Tipido = sx_GetString("StatoDoc").Trim
                ' The last record must carry the form's own number. A mismatch aborts before any
                ' deletion.
                If NumFT <> InvoiceNumberBox.Text Then
                    sx_Close()
                    MsgBoxOverrides.MsgBox("Errore interno al programma, segnalare", MsgBoxStyle.Exclamation, "ATTENZIONE !!!")
                    _suppressWarnings = False
                    Exit Sub
                End If
                ' Status "C" marks a closed document. Continuing requires an explicit Yes, and No
                ' is the default.
                If Tipido = "C" Then
                    If MsgBoxOverrides.MsgBox("documento chiuso non modificabile" & vbCrLf & "vuoi ripristinarlo come aperto ???", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ATTENZIONE !!!") = MsgBoxResult.No Then
                        sx_Close()
                        _suppressWarnings = False

                        Exit Sub
                    End If

                End If

                ' Everything is closed before DeductFromBalances, which then works on the
                ' still-present records. The header table is reopened afterwards for deletion.
                sx_CloseAll()

                DeductFromBalances()
                Select Case ActionMode
                    Case 1
                        Data.BatchRunner.OpenReportExtraColumnAETable("", True)
                    Case 2
                        Data.BatchRunner.OpenReportExtraColumnAATable("", True)
                    Case 3
                        Data.BatchRunner.OpenReportExtraColumnASTable("", True)
                    Case 4
                        Data.BatchRunner.OpenReportExtraColumnATTable("", True)
                End Select

                ' Seeks by the invoice number until none is left, packing after each delete, so
                ' every duplicate header row is removed.
                Do While sx_Seek(InvoiceNumberBox.Text)
                    sx_Delete()
                    sx_Pack()
                Loop
                sx_Pack()
                sx_Close()
                '***************************************************
                Dim numDoc As String
                numDoc = InvoiceNumberBox.Text
                ' Deletes the rows matching mode, number and ClientNote and passes their distinct
                ' Riga values on for reimport. This must run before the product loops, which read
                ' ClientNote as Dv.
                CollectDistinctEntries(ActionMode.ToString("0"), numDoc, SessionState.AppState.ClientNote)
                Dv = SessionState.AppState.ClientNote
                Doc = Trim(InvoiceNumberBox.Text)
                '******************************************************************************************************************
                'VERIFICA
                Dim Articolo1 As String
                Dim codiceLetto As String
                Dim da_modif As Boolean
                Dim cntlr As String
                Dim codiceartmod As String
                Dim kuri As Short
                Dim flOC, flOF, flOCL, flOFL As Boolean
                ' Visits two archives, the previous and the current one. With Dv "5", il runs 4
                ' then 5, and each pass repoints the file setup through ClientNote/ArchiveKey.
                For il = CInt(Val(Dv) - 1) To CInt(Dv)
                    SessionState.AppState.ClientNote = il.ToString("0")
                    SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
                    FileServices.FileSetup.rll_setfile()
                    ' An archive whose file does not exist is skipped without error.
                    If System.IO.File.Exists(SessionState.AppState.ReportDestinationText) Then
                        Select Case ActionMode
                            Case 1
                                Data.BatchRunner.OpenReportExtraColumnADTable("", True)
                            Case 2
                                Data.BatchRunner.AcquireOrderLock("")
                            Case 3
                                Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
                            Case 4
                                Data.BatchRunner.RunScanSequence("", True)
                        End Select
                        sx_SetOrder(sx_TagArea("prodriga"))
                        If sx_Seek(Doc) Then
                            da_modif = True
                            codiceLetto = sx_GetString("Codice").Trim
                            ' Padding with six spaces makes short codes yield a space as the sixth
                            ' character instead of failing. For example, "ABCDE-1" gives "-",
                            ' while "ABC" gives " ".
                            cntlr = Mid(codiceLetto & Space(6), 6, 1)
                            Articolo1 = Mid(codiceLetto, 1, 5)
                            ' In this first loop, only codes with "-" or Chr(138) in position 6
                            ' can be blanked at all.
                            If cntlr = "-" Or cntlr = Chr(138) Then
                                ' In the previous archive, a code is blanked only if it equals Doc
                                ' & "/" & Dv, for example "123/5". In the current archive,
                                ' da_modif stays True.
                                If il < Val(Dv) Or Len(Articolo1) > 5 Then
                                    Articolo1 = sx_GetString("Codice").Trim
                                    da_modif = False
                                    codiceartmod = Doc & "/" & Dv
                                    If Articolo1 = codiceartmod Then
                                        da_modif = True
                                    End If
                                End If
                                ' Overwrites Codice with 16 spaces and commits immediately, one
                                ' record per archive, because only the first Seek hit is handled.
                                If da_modif Then
                                    sx_Replace("Codice", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("                "))
                                    sx_Commit()
                                End If
                            End If
                        End If
                        sx_Close()
                    End If
                Next il
                Dv = SessionState.AppState.ClientNote
                Doc = Trim(InvoiceNumberBox.Text)
                For il = CInt(Val(Dv) - 1) To CInt(Dv)
                    SessionState.AppState.ClientNote = il.ToString("0")
                    SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
                    FileServices.FileSetup.rll_setfile()
                    If System.IO.File.Exists(SessionState.AppState.ReportDestinationText) Then
                        ' Resolves a work area for "prodotto" in this mode instead of opening a
                        ' table by mode. A result of -1 aborts through the branch below.
                        kuri = Lookup.ScheduleHelper.ResolveActionCode("prodotto", ActionMode, "")
                        ' Returning here restores ClientNote, ArchiveKey and _suppressWarnings, with the
                        ' header, the rows and the first loop's changes already written.
                        If kuri = -1 Then
                            MsgBoxOverrides.MsgBox("articolo annullato, contattare l'assistenza per una verifica approfondita del database", MsgBoxStyle.Critical, "ERRORE !!!")
                            SessionState.AppState.ClientNote = Dv
                            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
                            FileServices.FileSetup.rll_setfile()
                            _suppressWarnings = False
                            Exit Sub
                        End If
                        sx_Select(kuri)
                        sx_SetOrder(sx_TagArea("prodriga"))
                        If sx_Seek(Doc) Then
                            da_modif = True
                            codiceLetto = sx_GetString("Codice").Trim
                            cntlr = Mid(codiceLetto & Space(6), 6, 1)
                            Articolo1 = Mid(codiceLetto, 1, 5)
                            ' Unlike the first loop, the blanking below sits outside this test. A
                            ' found row whose code lacks the separator is cleared too, unless this
                            ' branch turns da_modif off.
                            If cntlr = "-" Or cntlr = Chr(138) Then
                                If il < Val(Dv) Or Len(Articolo1) > 5 Then
                                    Articolo1 = codiceLetto
                                    da_modif = False
                                    codiceartmod = Doc & "/" & Dv
                                    If Articolo1 = codiceartmod Then
                                        da_modif = True
                                    End If
                                End If
                            End If
                            If da_modif Then
                                sx_Replace("Codice", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("                "))
                                sx_Commit()
                            End If
                        End If
                        sx_Close()
                    End If
                Next il
                'FINE AGGIORNAMENTO PRODOTTI MOVIMENTATI SCONTRINO
                SessionState.AppState.ClientNote = Dv
                SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
                FileServices.FileSetup.rll_setfile()
                flOC = False
                flOF = False
                flOCL = False
                flOFL = False
                ' Exactly one flag is raised for modes 1 to 4, telling RebuildBalances which
                ' movement family to recompute.
                If ActionMode = 1 Then flOC = True
                If ActionMode = 2 Then flOF = True
                If ActionMode = 3 Then flOCL = True
                If ActionMode = 4 Then flOFL = True
                Ledger.Batch.AdjustmentBatch.RebuildBalances(False, "", "", "", flOC, flOF, flOCL, flOFL)

                Dim chiave As String
                ' Mode, archive and trimmed number are concatenated. Mode 2, archive "5" and
                ' number "123" give "25123".
                chiave = ActionMode.ToString("0") & SessionState.AppState.ClientNote & Trim(InvoiceNumberBox.Text)

                ' Link rows are deleted only if the table opened. Every row under the key is
                ' removed.
                If Data.BatchRunner.OpenReportExtraColumnBITable("", True) Then
                    Do While sx_Seek(chiave)
                        sx_Delete()
                        sx_Pack()
                    Loop
                End If
                sx_CloseAll()

                ' Deletes the receipt record and its file after all table work is closed.
                RemoveReceiptRecord(Trim(InvoiceNumberBox.Text))
                ' A blank AttachmentName skips the attachment step. Otherwise the stored path is
                ' cleared before SaveDocument is called.
                If Trim(AttachmentName) <> "" Then
                    _attachmentPath = ""
                    AmountTools.AppHelpers.SaveDocument(_attachmentPath, AttachmentName)
                End If
                _suppressWarnings = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes every row matching mode a, number c and code d, and collects their Riga values for
    ''' reimport. The ClientNote value passed as d is not stripped of quotes, unlike a and c.
    ''' </summary>
    Private Sub CollectDistinctEntries(a As String, c As String, d As String)
        Dim riaT, fnu, qur As String, erra, gg As Integer
        Dim QUORIR As String, ralfa As String, ri(10000) As String, qurcount As Integer


        Data.BatchRunner.OpenNextNumeroLockFileTable("", True)
        sx_SetOrder(sx_TagArea("prodriga"))
        ' Quotes are removed from a and c, so they cannot break the filter string.
        QUORIR = "tipomov = '" & Replace(a, "'", "") & "' .and. (numero= '" & Replace(c, "'", "") & "') .and. (Cod= '" & d & "')"
        sx_SetFilter(QUORIR)
        erra = sx_Query(QUORIR)
        qurcount = sx_QueryRecCount()
        ri(0) = ""
        ' With no matches, ri(0) stays empty and the import call at the end is skipped.
        If qurcount > 0 Then
            gg = 0
            Do While sx_Eof() = 0
                fnu = sx_GetString("RifRFT").Trim
                qur = sx_GetString("Dv").Trim
                riaT = sx_GetString("RifRAC").Trim
                ralfa = sx_GetString("Riga")
                ' Collapses only adjacent repeats. The sequence A, A, B, A gives ri = A, B, A, and
                ' ri has room for 10001 values.
                If ri(gg) = "" Then
                    ri(gg) = ralfa
                Else
                    If ri(gg) <> ralfa Then
                        gg = gg + 1
                        ri(gg) = ralfa
                    End If
                End If
                ' Each record is deleted before skipping to the next. Pack runs once after the
                ' loop.
                sx_Delete()
                sx_Skip(1)
            Loop
            sx_Pack()
        End If
        sx_Close()
        ' The import runs only if at least one non-blank Riga was kept in the first slot.
        If Trim(ri(0)) <> "" Then
            AmountReconciliation.DistinctValueReports.Mondo_ImportaSaldo_sub(ri)
        End If
    End Sub

    ''' <summary>
    ''' Removes the receipt row keyed by mode and number, plus the file named after its Ricevuta
    ''' value.
    ''' </summary>
    Private Sub RemoveReceiptRecord(a As String)
        ' On any error the message is shown and execution resumes at chiudi, so sx_Close is still
        ' reached.
        On Error GoTo errore
        Dim fiscf As String
        Dim rbfile As Integer = Data.BatchRunner.TryOpenUniqueFile(SessionState.AppState.ItemUnit, "", "C")
        sx_SetOrder(sx_TagArea("DocuFati"))
        Dim qui As String = "DocuFatiset#" & ActionMode.ToString("0")
        Dim valpag As String
        ' The number is padded to four digits after Val. Mode 1 with "57" gives "10057", and
        ' non-numeric text becomes "0000".
        Dim QC As String = ActionMode.ToString("0") & Val(a).ToString("0000")
        sx_Select(CShort(rbfile))
        ' If no receipt row matches, nothing is deleted and the method only closes the area.
        If sx_Seek(QC) Then
            valpag = Trim(sx_GetString("Ricevuta"))
            sx_Delete()
            sx_Pack()
            ' The path is built from ShipToAddress, "DocuFatiset#" plus the mode, "set", and the
            ' stored Ricevuta value.
            fiscf = SessionState.AppState.ShipToAddress & qui & "set" & valpag
            If System.IO.File.Exists(fiscf) Then
                Kill(fiscf)
            End If
        End If
chiudi:
        On Error Resume Next
        sx_Close()
        Exit Sub
errore:
        ' Shows the error text with an empty title, then jumps to chiudi so the area is still
        ' closed.
        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.OkOnly, "")
        Resume chiudi
    End Sub
End Class
End Namespace
