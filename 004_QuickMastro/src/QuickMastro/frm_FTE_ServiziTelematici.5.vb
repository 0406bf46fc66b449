' Maintains the header and detail tables behind this form's grid and the XML files linked to them,
' using Apollo.ApolloAPI calls that act on whichever work area was last chosen with sx_Select
' (AltUseStatus for headers, DetailArea for details, SecondaryResult for query results). The
' delete handler walks the checked grid rows, deletes header records, deletes or unlinks their
' detail records, packs both tables and removes the matching file from disk. The restore handler
' rewrites stored paths, runs external steps through Connections.LicenseVerifier.RunProcess, then
' copies a value from query results back into matching headers and details. Because cursor state
' is shared across the API, each read or write is preceded by the sx_Select for the area it
' targets, and opened files are released with sx_CloseAll once the work ends.
Imports System.IO

Namespace QuickMastro
Partial Public Class frm_FTE_ServiziTelematici
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cancella i dati e i file XML delle righe selezionate
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ScaricaFILEXML(sender As Object, e As EventArgs) Handles btnDeleteSel.Click

        ' Nothing is opened or changed unless the user answers Yes.
        If MsgBox(Resources2.StringTable.GetString2(1041364), vbYesNo + Microsoft.VisualBasic.vbQuestion, Resources2.StringTable.GetString2(1720)) = vbYes Then

            ' Counts the checked rows that qualified for deletion; it picks the closing message
            ' and whether the grid is reloaded.
            Dim i As Integer = 0
            If Data.BatchRunner.OpenFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
                ' Sets the index order that the later sx_Seek calls on this area rely on to find
                ' records by ID.
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(61350)))
                If Data.BatchRunner.OpenAltFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then

                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

                    'scandisco la gwlista
                    Try

                        With Me.dgwLISTA
                            ' Rows are read by column position: 0 is the check box, 1 the ID, 10
                            ' the file name, and 4 or 7 the PDF name.
                            For rowcnt As Long = 0 To .RowCount - 1 'riga

                                ' Only rows whose first cell holds a Boolean can be checked, so
                                ' other rows are skipped before Value is read.
                                If Me.dgwLISTA.Rows(rowcnt).Cells(0).ValueType Is GetType(Boolean) Then
                                    If Me.dgwLISTA.Rows(rowcnt).Cells(0).Value = True Then 'checked

                                        Dim cIDFTE As String = Me.dgwLISTA.Rows(rowcnt).Cells(1).Value.ToString().Trim
                                        Dim nomeFileFTE As String = Me.dgwLISTA.Rows(rowcnt).Cells(10).Value.ToString()
                                        Dim DescRegime As String = Me.dgwLISTA.Rows(rowcnt).Cells(11).Value.ToString().Trim
                                        Dim PathPdfFTE As String = ""

                                        ' IsBusy picks the column that holds the PDF name, 7 when
                                        ' set and 4 otherwise; a Nothing cell leaves the name
                                        ' empty.
                                        If (IsBusy = True) Then
                                            If Not (Me.dgwLISTA.Rows(rowcnt).Cells(7).Value Is Nothing) Then
                                                PathPdfFTE = Me.dgwLISTA.Rows(rowcnt).Cells(7).Value.ToString().Trim 'nome pdf
                                            End If
                                        Else
                                            If Not (Me.dgwLISTA.Rows(rowcnt).Cells(4).Value Is Nothing) Then
                                                PathPdfFTE = Me.dgwLISTA.Rows(rowcnt).Cells(4).Value.ToString().Trim 'nome pdf
                                            End If
                                        End If

                                        ' Only rows with no PDF name are deleted; rows that have
                                        ' one are skipped silently and not counted.
                                        If PathPdfFTE = "" Then

                                            ' The count rises before the seek, so a checked row
                                            ' whose ID is not found in the headers still counts as
                                            ' deleted.
                                            i = i + 1

                                            'testata FTE
                                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.AltUseStatus)
                                            ' Headers sharing the ID sit together in index order,
                                            ' so the loop walks forward from the first match and
                                            ' stops at end of file or at the first different ID.
                                            If Apollo.ApolloAPI.sx_Seek(cIDFTE) Then
                                                Do 'ciclo
                                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.AltUseStatus)
                                                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

                                                    Dim ccFieldIDFTE As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424))
                                                    If ccFieldIDFTE <> cIDFTE Then Exit Do
                                                    ' The record is only marked here; the sx_Pack calls
                                                    ' after the loop physically remove the marked
                                                    ' headers and details.
                                                    Apollo.ApolloAPI.sx_Delete()

                                                    'riga/dettaglio
                                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.DetailArea)
                                                    ' Moves to the top of the detail table before
                                                    ' seeking, so each header starts its detail scan
                                                    ' fresh.
                                                    Apollo.ApolloAPI.sx_GoTop()
                                                    If Apollo.ApolloAPI.sx_Seek(cIDFTE) Then
                                                        Do 'ciclo
                                                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.DetailArea)
                                                            If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

                                                            Dim ccFieldIDFTEDET As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)).Trim
                                                            Dim ccFieldSegnoraCODDET As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(849686)).Trim

                                                            If ccFieldIDFTEDET <> cIDFTE Then Exit Do

                                                            ' Details whose code field equals this value are
                                                            ' deleted; any other detail is kept but unlinked by
                                                            ' blanking its ID field.
                                                            If ccFieldSegnoraCODDET = Resources2.StringTable.GetString2(558242) Then
                                                                Apollo.ApolloAPI.sx_Delete()
                                                            Else
                                                                ' To blank the ID, indexes are closed, the change
                                                                ' committed and the area closed; the external step
                                                                ' then runs and the file is reopened with its order
                                                                ' set again.
                                                                Apollo.ApolloAPI.sx_CloseIndexes()
                                                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113424), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("")) 'svuota id fte
                                                                Apollo.ApolloAPI.sx_Commit()
                                                                Apollo.ApolloAPI.sx_Close()

                                                                Connections.LicenseVerifier.RunProcess(SessionState.AppState.ItemCategory, False, False, False)

                                                                If Data.BatchRunner.OpenFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
                                                                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(61350)))
                                                                Else
                                                                    ' If the reopen fails, everything is closed and the
                                                                    ' handler returns at once, so the count message and
                                                                    ' the grid reload are skipped.
                                                                    Apollo.ApolloAPI.sx_CloseAll()
                                                                    Exit Sub
                                                                End If
                                                            End If

                                                            ' Instead of skipping, the loop seeks the ID again
                                                            ' after each handled detail and ends once no detail
                                                            ' with that ID is found.
                                                            If Apollo.ApolloAPI.sx_Seek(cIDFTE) = 0 Then
                                                                Exit Do
                                                            End If

                                                        Loop
                                                    End If

                                                    'path e nome file
                                                    If Not nomeFileFTE.ToUpper.EndsWith(Resources2.StringTable.GetString2(567072)) Then
                                                        ' A name that lacks the suffix keeps only its last
                                                        ' part and takes BillToAddress as its folder;
                                                        ' because the two are joined directly, BillToAddress
                                                        ' must end with a separator. For example
                                                        ' "dir\sub\name.ext" becomes BillToAddress &
                                                        ' "name.ext".
                                                        Dim clName As String = System.IO.Path.GetFileName(nomeFileFTE)
                                                        nomeFileFTE = SessionState.AppState.BillToAddress & clName
                                                    End If

                                                    ' The existence check means a file already gone
                                                    ' causes no error; the delete runs once for each
                                                    ' header record that matched.
                                                    If System.IO.File.Exists(nomeFileFTE) Then System.IO.File.Delete(nomeFileFTE)

                                                    'prossimo
                                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.AltUseStatus)
                                                    ' Steps to the next header; the ID test at the top
                                                    ' of the loop decides whether it belongs to the same
                                                    ' row.
                                                    Apollo.ApolloAPI.sx_Skip(1)

                                                Loop

                                                'pack
                                                'RIGHE
                                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.DetailArea)
                                                ' Both tables are packed after each row whose ID was
                                                ' found, so marked records are gone before the next
                                                ' row is processed.
                                                Apollo.ApolloAPI.sx_Pack()
                                                'TESTATE
                                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.AltUseStatus)
                                                Apollo.ApolloAPI.sx_Pack()
                                            End If

                                        End If 'If PathPdfFTE = ""
                                    End If 'If Me.dgwLISTA.Rows(rowcnt).Cells(0).Value = True
                                End If

                            Next
                        End With

                    Catch ex As Exception
                        ' Any exception stops the scan of the remaining rows; the commit, close
                        ' and count message below still run.
                        MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    End Try

                    ' Runs on both the normal and the error path, so changes made before a failure
                    ' are kept.
                    Apollo.ApolloAPI.sx_Commit()
                    Apollo.ApolloAPI.sx_CloseAll()

                    ' A count of one and a count above one use different message texts; the grid
                    ' is reloaded only when something was counted.
                    If i > 0 Then
                        If i = 1 Then
                            MsgBox(i.ToString & Resources2.StringTable.GetString2(1041592), vbInformation, Resources2.StringTable.GetString2(1720))
                        Else
                            MsgBox(i.ToString & Resources2.StringTable.GetString2(1041642), vbInformation, Resources2.StringTable.GetString2(1720))
                        End If

                        LoadData()
                    Else
                        MsgBox(Resources2.StringTable.GetString2(1041692), vbInformation, Resources2.StringTable.GetString2(1720))

                    End If
                Else
                    ' Reached when the second open fails; it closes the file opened by the first.
                    Apollo.ApolloAPI.sx_CloseAll()
                End If
            End If
        End If

    End Sub

    Private Sub RewriteMatchedRecords()
        ' Opens the two files, each with its own index order, then gets a query handle; any failed
        ' step skips the rest, with sx_CloseAll still run once the first open has succeeded.
        If Data.BatchRunner.OpenAltFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(61350)))
            If Data.BatchRunner.OpenFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(190076)))
                If Data.BatchRunner.AcquireSecondaryHandle("") <> 0 Then
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryResult)

                    Dim queryStringRecord As String = Resources2.StringTable.GetString2(1041756)
                    ' The query text comes from the string table; the loop runs only when the
                    ' result count is above zero.
                    Dim hQuery As Long = Apollo.ApolloAPI.sx_Query(queryStringRecord)
                    Dim NROfRecord As Long = Apollo.ApolloAPI.sx_QueryRecCount()
                    Dim IDFTE As String = ""
                    If NROfRecord > 0 Then

                        Do 'ciclo
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryResult)
                            If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

                            ' Reads the ID, path, value and file key of the current query result;
                            ' rows with an empty ID are skipped.
                            Dim cFieldID As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113442)).Trim
                            Dim cFieldPathFTE As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949428)).Trim()
                            Dim cFieldIDFTEDr As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(240000)).Trim()
                            Dim cFieldPrgrFile As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(921680)).Trim()

                            If ((cFieldID <> "")) Then
                                ' Copies the value only when the path lacks the suffix and the
                                ' value differs from a fixed string.
                                If (Not cFieldPathFTE.ToUpper.EndsWith(Resources2.StringTable.GetString2(567072))) And cFieldIDFTEDr <> Resources2.StringTable.GetString2(26292) Then
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.AltUseStatus)
                                    ' The header is found by ID and the value written into it; the
                                    ' detail is then sought by the file key and gets the same
                                    ' value only if found.
                                    If (Apollo.ApolloAPI.sx_Seek(cFieldID)) Then
                                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(921698), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cFieldIDFTEDr))
                                        Dim cIDFTERow As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)).Trim
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.DetailArea)
                                        If Apollo.ApolloAPI.sx_Seek(cFieldPrgrFile) Then Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(921698), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cFieldIDFTEDr))
                                    Else
                                    End If
                                End If
                            End If
                            ' The query area must be selected again before skipping, since the
                            ' update above left another area selected.
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryResult)
                            Apollo.ApolloAPI.sx_Skip(1)
                        Loop
                    End If

                End If
            End If
            Apollo.ApolloAPI.sx_CloseAll()
        End If

    End Sub

    Private Sub btnAllineaDati_Click(sender As Object, e As EventArgs) Handles btnRipristinoArchivi.Click
        ' DefaultButton2 makes No the default answer, so pressing Enter cancels the restore.
        If MsgBox(Resources2.StringTable.GetString2(1041790), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
            ' RestoreDBF shows its own count and reloads the grid before RewriteMatchedRecords
            ' runs, so two messages appear.
            RestoreDBF()
            ' RestoreDBF has already closed all files, so this call opens its own and runs on the
            ' paths just rewritten.
            RewriteMatchedRecords()
            MsgBox(Resources2.StringTable.GetString2(37076), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        End If
    End Sub

    ''' <summary>
    ''' Cancella i file XML scaricati in passato
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CancellaFILEXMLScaricati()

        ' All errors are swallowed, so a failure on one file silently stops the remaining
        ' deletions.
        Try
            Dim path As New DirectoryInfo(clsGlobalProxy.pubDownloadPath)

            ' Both patterns are built from a string-table prefix and suffix around a session
            ' value; the loop variables are typed Object, so Delete is resolved at run time.
            For Each file2 As Object In path.EnumerateFiles(Resources2.StringTable.GetString2(313896) & SessionState.AppState.ImportPath & Resources2.StringTable.GetString2(172906))
                file2.Delete()
            Next
            For Each file3 As Object In path.EnumerateFiles(Resources2.StringTable.GetString2(313896) & SessionState.AppState.ImportNote & Resources2.StringTable.GetString2(172906))
                file3.Delete()
            Next

            Dim di As New IO.DirectoryInfo(clsGlobalProxy.pubDownloadPath)
            Dim aryFi As IO.FileInfo() = di.GetFiles()
            Dim fi As IO.FileInfo
            For Each fi In aryFi
                ' Days counts whole days only, so a file created 47 hours ago gives 1 and is kept,
                ' while one created 48 hours ago gives 2 and is deleted.
                If (Now() - fi.CreationTime).Days > 1 Then
                    fi.Delete()
                End If
            Next

        Catch ex As Exception

        End Try

    End Sub

    Private Sub OpenExportForm(sender As Object, e As EventArgs) Handles cmdExportXML.Click
        ' The export dialog gets ArchivePath and this form's date range and four check boxes, so
        ' it opens with the same filters.
        Dim ffrm As New frm_ExportFTE
        ffrm.pubTipologia = ArchivePath

        'INIZIALIZZO LO STATO DELLA frm_ExportFTE
        ffrm.DTPFiltroINI.Value = Me.DTPFiltroINI.Value
        ffrm.DTPFiltroEND.Value = Me.DTPFiltroEND.Value
        ffrm.chkReg1.Checked = Me.chkReg1.Checked
        ffrm.chkReg2.Checked = Me.chkReg2.Checked
        ffrm.chkReg3.Checked = Me.chkReg3.Checked
        ffrm.chkReg4.Checked = Me.chkReg4.Checked

        ' Shown modally with this form as owner; the handler resumes only after the dialog closes.
        ffrm.ShowDialog(Me)

    End Sub

    Private Sub RestoreDBF()
        Dim NRRecord As Long
        If Data.BatchRunner.OpenAltFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
            ' With indexes closed, sx_Go moves by physical record number, so the loop visits every
            ' record in storage order.
            Apollo.ApolloAPI.sx_CloseIndexes()
            Dim nRec As Long = 0
            Do
                nRec = nRec + 1
                ' The counter is raised before the move, so the first record visited is number 1
                ' and the loop stops at the first number past the end.
                Apollo.ApolloAPI.sx_Go(nRec)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

                Dim cFieldPathFTE As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949428)).Trim
                Dim cFieldID As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113442)).Trim
                ' A match anywhere in the path is replaced, including at the first character.
                If cFieldPathFTE.IndexOf(Resources2.StringTable.GetString2(226704)) >= 0 Then Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(949428), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cFieldPathFTE.Replace(Resources2.StringTable.GetString2(226704), Resources2.StringTable.GetString2(584))))
            Loop
            ' Closes the file before the external steps below, which run whether or not the open
            ' succeeded.
            Apollo.ApolloAPI.sx_CloseAll()
        End If

        ' The same external step runs before and after the sync and cleanup; CleanupRecords
        ' returns the count shown in the message.
        Connections.LicenseVerifier.RunProcess(SessionState.AppState.SupplierName, False, False, False)
        SyncRecordValues()
        NRRecord = CleanupRecords()
        Connections.LicenseVerifier.RunProcess(SessionState.AppState.SupplierName, False, False, False)
        MsgBox(Resources2.StringTable.GetString2(1042000) & NRRecord.ToString & Resources2.StringTable.GetString2(270582), vbInformation, Resources2.StringTable.GetString2(1720))
        ' Reloads the grid so it shows the restored and cleaned records.
        LoadData()
    End Sub

End Class
End Namespace
