' Writes an invoice number into matching rows of Apollo tables for three lists of ids held by the
' form: invoice ids, selected ids and reference ids. Each routine walks its list from index 1 and
' opens the table chosen by ActionMode. It then seeks the id, with or without a suffix, and
' replaces one field of each matching record with text built from InvoiceNumberBox, committing
' each write and closing the table before the next id. SaveInvoices may switch the shared
' ClientNote, ArchiveKey and file setup for each entry, and restores all three at the end. The
' continue button checks for a customer before calling ImportInvoices2.
Imports System.IO
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports Apollo
Imports QuickMastro

Namespace Invoicing10
    Partial Friend Class InvoiceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' For each non-blank InvoiceIds entry (index 0 is never read), points the archive at the
        ''' entry's description when it differs from the current ClientNote, then checks that the
        ''' report destination exists. It then stamps every adjacent record whose key field equals
        ''' the formatted id. The written value ends with the ClientNote saved on entry, not the one
        ''' switched to for the entry.
        ''' </summary>
        Private Sub SaveInvoices()

            Dim nTotColloAppo As String
            Dim i As Integer
            Dim Trovato As Boolean
            Dim aData As String
            Dim sCli As String

            ' Saved before any per-entry switch; it is restored after the loop and used as the
            ' tail of every written value.
            nTotColloAppo = SessionState.AppState.ClientNote

            For i = 1 To UBound(InvoiceIds)
                ' Reset for each entry; it is set True below when the destination file is missing,
                ' which skips all table work for that entry.
                Trovato = False

                ' ---------------------------------------------------------------------
                ' In caso di Spedizione/*** Ricerco nel Bolle ***/
                ' ---------------------------------------------------------------------

                If Trim(InvoiceIds(i)) <> "" Then
                    ' ---------------------------------------------------------------------
                    ' Se Ricerco un documento senza record passato skippo la data
                    ' ---------------------------------------------------------------------

                    If InvoiceDescriptions(i) <> SessionState.AppState.ClientNote Then
                        ' Setting ClientNote, then ArchiveKey, then calling rll_setfile re-targets
                        ' the files for this entry; the same three steps after the loop undo it.
                        SessionState.AppState.ClientNote = Val(InvoiceDescriptions(i)).ToString(Resources2.StringTable.GetString2(498))
                        SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
                        FileServices.FileSetup.rll_setfile()
                    End If

                    ' ---------------------------------------------------------------------
                    ' Gestione file Bolle
                    ' ---------------------------------------------------------------------
                    If Dir(SessionState.AppState.ReportDestinationText, FileAttribute.Archive) = "" Then
                        ' Dir returns an empty string when ReportDestinationText names no
                        ' archive-attribute file, so the entry is reported with its id and
                        ' description and its records are left unchanged.
                        MsgBox(Resources2.StringTable.GetString2(92180) + InvoiceIds(i) + Resources2.StringTable.GetString2(666) + InvoiceDescriptions(i), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                        Trovato = True
                    End If
                    ' ---------------------------------------------------------------------
                    ' Setto Doc se NON rimpiazzato
                    ' ---------------------------------------------------------------------
                    If Trovato = False Then
                        ' Opens the table for the current mode; a value outside 1 to 4 matches no
                        ' case, so no table is opened here.
                        Select Case ActionMode
                            Case 1
                                Data.BatchRunner.OpenReportExtraColumnADTable(Resources2.StringTable.GetString2(70), True)
                            Case 2
                                Data.BatchRunner.AcquireOrderLock(Resources2.StringTable.GetString2(70))
                            Case 3
                                Data.BatchRunner.OpenReportExtraColumnAPTable(Resources2.StringTable.GetString2(70), True)
                            Case 4
                                Data.BatchRunner.RunScanSequence(Resources2.StringTable.GetString2(70), True)
                        End Select

                        ' A non-zero sx_Seek result is treated as found. sCli uses the same format
                        ' pattern, so the seek key and the comparison below agree.
                        If ApolloAPI.sx_Seek(Val(InvoiceIds(i)).ToString(Resources2.StringTable.GetString2(894))) <> 0 Then
                            sCli = Val(InvoiceIds(i)).ToString(Resources2.StringTable.GetString2(894))
                            ' Walks forward until end of file, expecting records with the same key
                            ' to be adjacent, so the first record with a different key field ends
                            ' the run. Example: key fields 12, 12, 13 after the seek give two
                            ' writes and an exit on 13.
                            Do While ApolloAPI.sx_Eof() = 0
                                aData = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)).Trim
                                If aData = sCli Then
                                    ' ---------------------------------------------------------------------
                                    ' Scrivo Lavorazione/*** Ricerco nel Bolle ***/
                                    ' ---------------------------------------------------------------------
                                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(InvoiceNumberBox.Text) + Resources2.StringTable.GetString2(684) + nTotColloAppo))
                                    ' Each replacement is committed at once, so records already
                                    ' written stay written even if a later record in the run is
                                    ' not reached.
                                    ApolloAPI.sx_Commit()
                                Else
                                    Exit Do
                                End If
                                ApolloAPI.sx_Skip(1)
                            Loop
                            ' This commit also runs when the loop exits on its first record, so
                            ' every found id is followed by a commit.
                            ApolloAPI.sx_Commit()
                        Else
                            ' No record matches the id, so the same message used for a missing
                            ' destination file is shown.
                            MsgBox(Resources2.StringTable.GetString2(92180) + InvoiceIds(i) + Resources2.StringTable.GetString2(666) + InvoiceDescriptions(i), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                        End If
                        ' Closes for every entry that passed the file check, found or not, so the
                        ' next entry's Select Case opens its table again.
                        ApolloAPI.sx_Close()
                    End If
                End If
            Next i

            ' Restores the archive that was current on entry, undoing any switch made for
            ' individual entries.
            SessionState.AppState.ClientNote = nTotColloAppo
            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
            FileServices.FileSetup.rll_setfile()

        End Sub


        ''' <summary>
        ''' Stamps records for SelectedIds. An entry whose suffix differs from ClientNote is looked
        ''' up by a composite id-plus-suffix key and only that one record is written. An entry with
        ''' the current suffix is looked up by id alone, and every adjacent record with that id is
        ''' written. NumTrov counts ids found, not records, so three records under one id add one.
        ''' </summary>
        Private Sub ProcessSelectedIds()

            Dim aData As String
            Dim sCli As String


            ' Number of ids found; it decides the closing notice.
            Dim NumTrov As Integer = 0
            ' Index of the first entry found, 0 while none has been found.
            Dim PrimoTrov As Int16 = 0

            'Metto in ordine e tolgo Doppioni
            For i = 1 To UBound(SelectedIds)
                ' Duplicates are cleared when both id and suffix match, and the first
                ' occurrence is kept: with equal suffixes {_, "5", "7", "5"} becomes {_, "5", "7", ""}. No sorting is
                ' done, and blanked entries are skipped later.
                For J = 1 To UBound(SelectedIds)
                    ' Only SelectedIds is blanked and the matching suffix stays as it is, which
                    ' has no effect because blank ids are skipped below.
                    If SelectedIds(i) = SelectedIds(J) And SelectedSuffixes(i) = SelectedSuffixes(J) And Not (i = J) Then
                        SelectedIds(J) = ""
                    End If
                Next
            Next

            For i = 1 To UBound(SelectedIds)
                If Trim(SelectedIds(i)) <> "" Then

                    ' ----------------------------------------------
                    ' Differenzio la Ricerca tra SPED. CLIENTE/DEST
                    ' ----------------------------------------------
                    Select Case ActionMode
                        Case 1
                            Data.BatchRunner.RunOrderFive(Resources2.StringTable.GetString2(70), True)
                        Case 2
                            Data.BatchRunner.OpenReportExtraColumnBBTable(Resources2.StringTable.GetString2(70), True)
                        Case 3
                            Data.BatchRunner.OpenReportExtraColumnBFTable(Resources2.StringTable.GetString2(70), True)
                        Case 4
                            Data.BatchRunner.OpenReportExtraColumnBGTable(Resources2.StringTable.GetString2(70), True)
                    End Select


                    ' The suffix picks the lookup: a different suffix needs the composite index,
                    ' and the current suffix uses the id-only index.
                    If SelectedSuffixes(i) <> SessionState.AppState.ClientNote Then
                        ' Definisco Indice
                        sCli = Val(SelectedIds(i)).ToString(Resources2.StringTable.GetString2(894)) + Resources2.StringTable.GetString2(59736) + SelectedSuffixes(i)

                        ' The tag must be set before sx_Seek because the key built above is
                        ' composite. Example: id 42 with suffix B seeks the formatted 42, then the
                        ' separator, then B.
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(92264)))

                        If ApolloAPI.sx_Seek(sCli) <> 0 Then
                            NumTrov = NumTrov + 1
                            If PrimoTrov = 0 Then
                                PrimoTrov = i
                            End If

                            ' ---------------------------------------------------------------------
                            ' Scrivo Lavorazione/*** Disimpegno buono di carico ***/
                            ' ---------------------------------------------------------------------
                            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(InvoiceNumberBox.Text) + Resources2.StringTable.GetString2(330)))
                            ' A single commit is enough because the composite key addresses
                            ' exactly one sought record here.
                            ApolloAPI.sx_Commit()
                        Else
                            MsgBox(Resources2.StringTable.GetString2(60292) + SelectedIds(i) + Resources2.StringTable.GetString2(666) + SelectedSuffixes(i), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                        End If

                    Else
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

                        If ApolloAPI.sx_Seek(Val(SelectedIds(i)).ToString(Resources2.StringTable.GetString2(894))) <> 0 Then
                            NumTrov = NumTrov + 1
                            If PrimoTrov = 0 Then
                                PrimoTrov = i
                            End If

                            ' The key is checked before each write and end of file after each
                            ' skip. The seek has just landed on a record, so the first read is on
                            ' a valid row.
                            Do While True

                                aData = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)).Trim

                                If aData <> Val(SelectedIds(i)).ToString(Resources2.StringTable.GetString2(894)) Then
                                    Exit Do
                                End If
                                ' ---------------------------------------------------------------------
                                ' Scrivo Lavorazione/*** Disimpegno buono di carico ***/
                                ' ---------------------------------------------------------------------
                                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(InvoiceNumberBox.Text) + Resources2.StringTable.GetString2(330)))
                                ApolloAPI.sx_Commit()
                                ApolloAPI.sx_Skip(1)
                                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                            Loop
                        Else
                            MsgBox(Resources2.StringTable.GetString2(60292) + SelectedIds(i) + Resources2.StringTable.GetString2(666) + SelectedSuffixes(i), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                        End If

                    End If

                End If
                ' Sits outside the blank-id check, so it runs once per index, blank entries
                ' included.
                ApolloAPI.sx_Close()
            Next i

            ' More than one found id shows a notice unless the customer is foreign. Example: ids 5
            ' and 7 both found give NumTrov 2 and the message.
            If NumTrov > 1 And IsForeignCustomer = False Then
                MsgBox(Resources2.StringTable.GetString2(108802), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            End If

        End Sub

        ''' <summary>
        ''' Follows the pattern of ProcessSelectedIds for ReferenceIds, opening a different set of
        ''' tables per ActionMode. Only entries whose suffix equals ClientNote are written. For any
        ''' other suffix the table is opened and closed with no seek, no write and no message.
        ''' </summary>
        Private Sub ProcessReferenceIds()

            Dim aData As String

            Dim NumTrov As Integer = 0
            Dim PrimoTrov As Int16 = 0

            'Metto in ordine e tolgo Doppioni
            For i = 1 To UBound(ReferenceIds)
                ' Same rule as for SelectedIds: a repeated id with the same suffix is blanked
                ' after its first occurrence.
                For J = 1 To UBound(ReferenceIds)
                    If ReferenceIds(i) = ReferenceIds(J) And ReferenceSuffixes(i) = ReferenceSuffixes(J) And Not (i = J) Then
                        ReferenceIds(J) = ""
                    End If
                Next
            Next

            For i = 1 To UBound(ReferenceIds)
                If Trim(ReferenceIds(i)) <> "" Then

                    ' ----------------------------------------------
                    ' Differenzio la Ricerca tra SPED. CLIENTE/DEST
                    ' ----------------------------------------------
                    Select Case ActionMode
                        Case 1
                            Data.BatchRunner.RunTertiaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                        Case 2
                            Data.BatchRunner.RunQuaternaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                        Case 3
                            Data.BatchRunner.RunQuinaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                        Case 4
                            Data.BatchRunner.RunSenaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                    End Select

                    ' Controllo se aperto Documento con giusta data
                    If ReferenceSuffixes(i) <> SessionState.AppState.ClientNote Then
                    Else
                        ' Uses the id-only index, then stamps every adjacent record whose key
                        ' field matches the formatted id.
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
                        If ApolloAPI.sx_Seek(Val(ReferenceIds(i)).ToString(Resources2.StringTable.GetString2(894))) <> 0 Then
                            NumTrov = NumTrov + 1
                            If PrimoTrov = 0 Then
                                PrimoTrov = i
                            End If

                            Do While True

                                aData = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)).Trim
                                If aData <> Val(ReferenceIds(i)).ToString(Resources2.StringTable.GetString2(894)) Then
                                    Exit Do
                                End If
                                ' ---------------------------------------------------------------------
                                ' Scrivo Lavorazione/*** Disimpegno buono del Servizio ***/
                                ' ---------------------------------------------------------------------
                                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(InvoiceNumberBox.Text) + Resources2.StringTable.GetString2(330)))
                                ApolloAPI.sx_Commit()
                                ApolloAPI.sx_Skip(1)
                                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                            Loop
                        Else
                            MsgBox(Resources2.StringTable.GetString2(92802) + ReferenceIds(i) + Resources2.StringTable.GetString2(666) + ReferenceSuffixes(i), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                        End If
                    End If
                End If
                ' Runs for every index, blank entries included, as in ProcessSelectedIds.
                ApolloAPI.sx_Close()
            Next

            ' Unlike ProcessSelectedIds, this notice has no foreign-customer exception.
            If NumTrov > 1 Then
                MsgBox(Resources2.StringTable.GetString2(109334), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            End If


        End Sub

        ''' <summary>
        ''' Requires a non-blank customer text before importing. When the text is blank, it shows a
        ''' notice and returns without importing or moving focus.
        ''' </summary>
        Private Sub OnContinueClick(
        ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPromemoria.Click

            If Trim(txtCliente.Text) = "" Then
                MsgBox(Resources2.StringTable.GetString2(93238), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If

            ImportInvoices2()

            ' Focus moves to the grid only after ImportInvoices2 returns.
            flexFatture.Focus()

        End Sub

    End Class
End Namespace
