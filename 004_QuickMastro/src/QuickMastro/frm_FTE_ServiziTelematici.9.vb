' Imports one or more XML title files chosen by the user, tags each matching record with a
' request-type code, and copies each file into a per-type folder. For each file it extracts two
' tag values by plain text search, finds the matching row in the area selected by AltUseStatus and
' stamps it, then does the same for the related row in PrimaryResult. It then updates or appends a
' row in SecondaryResult keyed by that row's ID_CL_TAB. The three areas must be opened first, and
' each is selected before it is queried, so the step order matters. A final message reports how
' many files matched.
Imports System.IO
Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_FTE_ServiziTelematici
    Inherits Form

    ''' <summary>
    ''' count only grows for files whose registration number matched a record, so skipped files are
    ''' not counted.
    ''' </summary>
    Private Sub ImportSelectedFiles()
        Dim count As Integer = 0
        Dim dlg As New OpenFileDialog()
        dlg.Filter = "Titolo XML (*.xml)|*.xml"
        dlg.Title = "Seleziona contratto/titolo"
        dlg.Multiselect = True
        Dim result As DialogResult = dlg.ShowDialog(Me)
        If result = DialogResult.OK Then
            ' The three open calls are nested, and any call returning zero skips every file
            ' without telling the user.
            If Data.BatchRunner.AcquireSecondaryHandle(Resources2.StringTable.GetString2(70)) <> 0 Then
                If Data.BatchRunner.OpenFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
                    If Data.BatchRunner.OpenAltFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
                        Dim files As String() = dlg.FileNames
                        For Each myfile In files
                            Dim fileName As String = Path.GetFileName(myfile)
                            Dim or_cod As String = ""
                            Dim or_matricola As String = ""
                            Dim f_stream As String = File.ReadAllText(myfile)
                            Dim str As String = "<datiContratto tipo=""foglio"">"
                            Dim r As Integer = f_stream.IndexOf(str)
                            ' A tag found at index 0 is treated as absent because of the > 0 test.
                            ' A missing closing tag gives a negative length, Substring throws, and
                            ' the empty catch leaves the value as "".
                            If r > 0 Then
                                Try
                                    Dim i2 As Integer = f_stream.IndexOf("</datiContratto>")
                                    Dim i3 As Integer = r + str.Length
                                    or_cod = f_stream.Substring(i3, i2 - i3)
                                    or_cod = or_cod.Trim()
                                Catch ex As Exception

                                End Try
                            End If
                            ' For example, with "<matricolaCamera>" at index 10, i3 is 10 + 17 =
                            ' 27, and the value is the text from there up to the closing tag.
                            ' Unlike or_cod it is not trimmed, so surrounding whitespace becomes
                            ' part of the query value.
                            str = "<matricolaCamera>"
                            r = f_stream.IndexOf(str)
                            If r > 0 Then
                                Try
                                    Dim i2 As Integer = f_stream.IndexOf("</matricolaCamera>")
                                    Dim i3 As Integer = r + str.Length
                                    or_matricola = f_stream.Substring(i3, i2 - i3)
                                Catch ex As Exception

                                End Try
                            End If
                            sx_Select(Data.BatchRunner.AltUseStatus)
                            ' A file with no registration number is skipped entirely, with no
                            ' record update and no copy.
                            If or_matricola <> "" Then
                                Dim sstr As String = "WHERE MATRICOLACAMERA = '" + or_matricola.Replace("'", "") + "'"
                                Dim n_rec As Long = 0
                                Dim i_rec As Long = 0

                                ' The narrower match on both registration and structure is tried
                                ' first. If it finds no rows, the query falls back to registration
                                ' number alone.
                                If or_cod <> "" Then
                                    sstr = "WHERE MATRICOLACAMERA = '" + or_matricola.Replace("'", "") + "' AND IDSTRUTTURA = '" + or_cod.Replace("'", "") + "'"
                                    n_rec = sx_Query(sstr)
                                    i_rec = sx_QueryRecCount()
                                    If i_rec <= 0 Then
                                        sstr = "WHERE MATRICOLACAMERA = '" + or_matricola.Replace("'", "") + "'"
                                        n_rec = sx_Query(sstr)
                                        i_rec = sx_QueryRecCount()
                                    End If
                                Else
                                    n_rec = sx_Query(sstr)
                                    i_rec = sx_QueryRecCount()
                                End If

                                If i_rec > 0 Then
                                    Dim tiporichiestasuapp As String = ""
                                    ' The code needs both the file-name suffix and its matching
                                    ' tag. The checks are independent, so if several match, the
                                    ' last one wins. If none matches, an empty code is still
                                    ' written below.
                                    If fileName.Contains("_APPP.xml") And f_stream.IndexOf("<RLTUL>") > 0 Then
                                        tiporichiestasuapp = "12"
                                    End If
                                    If fileName.Contains("_DIPP.xml") And f_stream.IndexOf("<PLTUL>") > 0 Then
                                        tiporichiestasuapp = "16"
                                    End If
                                    If fileName.Contains("_PAGP.xml") And f_stream.IndexOf("<RLPUL>") > 0 Then
                                        tiporichiestasuapp = "13"
                                    End If
                                    If fileName.Contains("_SNOP.xml") And f_stream.IndexOf("<RLSUL>") > 0 Then
                                        tiporichiestasuapp = "14"
                                    End If
                                    If fileName.Contains("_PPSP.xml") And f_stream.IndexOf("<PLTUL>") > 0 Then
                                        tiporichiestasuapp = "15"
                                    End If
                                    Dim or_matricola_dec As String = sx_GetString("MATRICOLACAMERA").Trim()
                                    Dim or_id_struttura As String = sx_GetString("IDSTRUTTURA").Trim()
                                    Dim or_DataMovimentoCu As String = sx_GetString("DATAMOVIMENTOCU").Trim()
                                    sx_Replace("TIPORICHIESTASUAP", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tiporichiestasuapp))
                                    ' The structure code is written into an empty registration
                                    ' field only when a type code was found.
                                    If or_cod <> "" And or_matricola_dec = "" And tiporichiestasuapp <> "" Then
                                        sx_Replace("MATRICOLACAMERA", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(or_cod))
                                    End If
                                    count = count + 1
                                    sx_Commit()

                                    sx_Select(Data.BatchRunner.PrimaryResult)
                                    ' The ID, structure and movement date read from the matched
                                    ' row key the lookup here, so those reads must happen before
                                    ' the area changes.
                                    sstr = "WHERE MATRICOLACAMERA = '" + or_matricola.Replace("'", "") + "' AND IDSTRUTTURA = '" + or_id_struttura.Replace("'", "") + "' AND DATAMOVIMENTOCU = '" + or_DataMovimentoCu.Replace("'", "") + "'"
                                    n_rec = sx_Query(sstr)
                                    i_rec = sx_QueryRecCount()
                                    ' n_inter stays "" when no related row exists, and that forces
                                    ' the append branch below.
                                    Dim n_inter As String = ""
                                    If i_rec > 0 Then
                                        sx_Replace("TIPORICHIESTASUAP", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tiporichiestasuapp))
                                        n_inter = sx_GetString("ID_CL_TAB").Trim()
                                    End If
                                    sx_Commit()

                                    sx_Select(Data.BatchRunner.SecondaryResult)
                                    If n_inter <> "" Then
                                        sstr = "WHERE IDLOCWBTAB = '" + n_inter.Replace("'", "") + "'"
                                        n_rec = sx_Query(sstr)
                                        i_rec = sx_QueryRecCount()
                                    Else
                                        i_rec = 0
                                    End If
                                    If i_rec > 0 Then
                                        sx_Replace("TIPORICHIESTASUAP", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tiporichiestasuapp))
                                        sx_Replace("NOMEFILEXML", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fileName))
                                        sx_Replace("NOMEXMLORIGINALE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fileName))
                                        sx_Replace("TIPORICHIESTASUAP", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tiporichiestasuapp))
                                    Else
                                        ' An empty filter runs over all rows, and going to the
                                        ' bottom takes the last row's ID as the highest. For
                                        ' example, "0000041" gives Val 41 + 1 = "0000042". An
                                        ' empty ID gives Val 0, so the new row gets "0000001".
                                        n_rec = sx_Query("")
                                        sx_GoBottom()
                                        n_inter = sx_GetString("ID_CL_TAB").Trim()
                                        Dim objid As Object = (Val(n_inter) + 1).ToString("0000000")
                                        Dim ddt As DateTime = File.GetCreationTime(myfile)
                                        ' The arrival date is the file's creation time formatted
                                        ' as dd/MM/yyyy, e.g. "05/03/" followed by the four-digit
                                        ' year.
                                        Dim ddtString As String = ddt.Day.ToString("00") & "/" & ddt.Month.ToString("00") & "/" & ddt.Year.ToString("0000")
                                        sx_AppendBlank()
                                        sx_Replace("ID_CL_TAB", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CStr(objid)))
                                        sx_Replace("NOMEFILEXML", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fileName))
                                        sx_Replace("NOMEXMLORIGINALE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fileName))
                                        sx_Replace("DATAARRIVORICHIESTA", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ddtString))
                                        sx_Replace("MATRICOLACAMERA", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(or_cod))
                                        sx_Replace("TIPORICHIESTASUAP", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tiporichiestasuapp))
                                        sx_Commit()
                                    End If
                                    Try
                                        Dim filepath As String = fileName
                                        Dim filepathname As String = filepath
                                        Dim filename2 As String = tiporichiestasuapp
                                        ' The destination is ShipToAddress followed by the type
                                        ' code, a backslash and the file name. With an empty type
                                        ' code, the name sits directly after ShipToAddress and a
                                        ' lone backslash.
                                        Dim destFileName As String = SessionState.AppState.ShipToAddress & filename2 & "\" & filepathname
                                        ' The paths are compared case-insensitively so a file
                                        ' already in its destination is not copied onto itself.
                                        ' Other copies overwrite any existing file, and any copy
                                        ' error is swallowed without reducing count.
                                        If myfile.ToUpper = destFileName.ToUpper Then

                                        Else
                                            File.Copy(myfile, destFileName, True)
                                        End If
                                    Catch ex As Exception

                                    End Try
                                End If
                            End If
                        Next
                    End If
                End If
            End If
            ' This runs whenever the dialog was confirmed, even when the open calls failed, so the
            ' summary then reports zero files.
            sx_CloseAll()
            MsgBoxOverrides.MsgBox("Importati " + count.ToString() + " file XML.", MsgBoxStyle.Information, "Esito")
        End If
    End Sub

    ''' <summary>
    ''' Empty cell-click handler, so clicking a grid cell has no effect.
    ''' </summary>
    Private Sub HandleGridCellClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub
End Class

End Namespace
