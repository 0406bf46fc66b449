' Imports a clients CSV and a products CSV through the shared flexTmp grid into flexClienti and
' flexProdotti, extracts a ZIP archive in parallel, and fetches text over HTTP. ImportClients and
' ImportProducts both reload flexTmp, so they must not run at the same time. ImportClients merges
' each row into flexClienti by the code in column 0, then tries up to three ApolloAPI index seeks
' before closing all areas. ExtractArchive's parallel workers share LastPath and the
' _browserTimeout counter, and they update both only while holding IoSemaphore.
Imports System.IO
Imports System.IO.Compression
Imports System.Net.Http
Imports Apollo
Imports QuickMastro

Namespace OrderImport
    Partial Friend Class ImportForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Splits TXT into pieces stored from ARY(1), with ARY(0) left unused, and returns how many
        ''' it wrote; ARY must already be sized for that many pieces.
        ''' </summary>
        Private Function SplitIntoLines(ByRef ARY() As String, ByVal TXT As String) As Short
            'esplode una stringa su più righe di Max 70 caratteri per riche dividendo per SPAZI
            Dim K As Integer
            Dim K1 As Integer
            Dim SDIV2 As String
            Dim SDIV As String

            Dim LenX As Integer
            Dim POS As Integer
            Dim I As Integer
            Dim SCELTE As String
            Dim Stmp As String

            ' A break point is the last space found in a window of 70 characters; if the window
            ' has no space, the text is cut at exactly 70.
            LenX = 70
            SCELTE = TXT
            Stmp = RTrim(SCELTE)
            POS = 0
            I = 1
            ' Stmp is never shortened, so for long text this test stays true; the loop ends only
            ' through the I > Len(Stmp) exit.
            Do While Len(Stmp) > LenX
                POS = POS + 1
                ' Padding with spaces keeps Mid from running short near the end, so the final
                ' piece comes back padded with blanks.
                SDIV = Mid(Stmp + Space(I + 100), I, LenX)
                SDIV2 = Mid(Stmp + Space(I + 100), I + LenX, 1)
                K1 = LenX
                If SDIV2 <> Chr(32) Then
                    ' The scan starts at the character just past the window and moves back to I+1.
                    ' Example: 100 characters with a space at position 65 gives K1 = 64, so ARY(1)
                    ' holds characters 1–64. The next piece starts at that space and runs to 70
                    ' padded characters, and the function returns 2.
                    For K = I + LenX To I + 1 Step -1
                        SDIV2 = Mid(Stmp + Space(I + 100), K, 1)
                        If SDIV2 = Chr(32) Then
                            K1 = K - I
                            Exit For
                        End If
                    Next
                    SDIV = Mid(Stmp + Space(I + 100), I, K1)
                End If
                ARY(POS) = SDIV
                I = I + K1
                If I > Len(Stmp) Then
                    Exit Do
                End If
            Loop
            If I = 1 Then
                POS = 1
                ARY(POS) = Mid(Stmp + Space(LenX), 1, LenX)
            End If
            Return POS
        End Function

        Private Sub HandleFormEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click

        End Sub

        Private Sub ImportClients()
            'CARICAMENTO  CLIENTI
            Connections.LicenseVerifier.RunProcess("")
            Data.BatchRunner.RunOrderedPageBatch("", True)
            ' Loads the file named in EndpointTable(4, 0) into flexTmp; the messages below name it
            ' by EndpointTable(4, 1).
            CsvSupport.ExcelExport.LoadFileIntoGrid(EndpointTable(4, 0), flexTmp, True, _csvSeparator)

            Dim ss4 As String
            ss4 = ""
            ' Columns 0–14 are read for every row, so fewer than 15 is reported; processing still
            ' continues after the message.
            If flexTmp.Cols < 15 Then
                ss4 = ss4 & vbCrLf & "Formato in formato non corretto per   " & EndpointTable(4, 1)
            End If
            If flexTmp.RowCount < 1 Then
                ss4 = ss4 & vbCrLf & "Nessun record rilevato per     " & EndpointTable(4, 1)
            End If
            If ss4 <> "" Then
                MsgBox(ss4, MsgBoxStyle.Information, "Importazione")
            End If
            ' The percentage shown here comes from the bar's value before it is reset to 1 below.
            labeltop.Text = "Importazione file n°1 - " & Str(Int((ProgressBar.Value / ProgressBar.Maximum) * 100)) & "%"
            Text = "Lettura anagrafice clienti (CSV)"
            ProgressBar.Value = 1
            ProgressBar.Refresh()
            FrameImporta.Visible = True
            Me.Refresh()

            Dim punt_BAR As Integer
            Dim punt_REC As Integer
            Dim tot_big As Integer
            Dim tot_val3 As Integer

            punt_BAR = 0
            punt_REC = 0
            ' Index of the last row; with no rows it is -1, the loop is skipped and combi stays 0.
            tot_big = flexTmp.RowCount - 1
            tot_val3 = 0
            Dim cProgressivoC As Integer
            LastOrderMark = ""
            ProgressStep = 1

            cProgressivoC = 1
            Dim combi As Decimal
            If tot_big >= 0 Then
                ' Percentage per row, e.g. 200 rows give 0.5, so the third row shows Int(1.5) =
                ' 1%.
                combi = Math.Round(100 / (tot_big + 1), 3)
            End If
            For punt_REC = 0 To tot_big

                ' Because tot_val3 is set to punt_BAR whenever they differ, this test holds on
                ' every row; the bar and label repaint only when the whole percentage changes,
                ' clamped to 1..100.
                If (tot_val3 + 5) > punt_BAR Or punt_BAR = 0 Then
                    punt_BAR = Int(combi * cProgressivoC)
                    If punt_BAR = 0 Then punt_BAR = 1
                    If punt_BAR > 100 Then punt_BAR = 100
                    If punt_BAR <> tot_val3 Then
                        ProgressBar.Maximum = 100
                        ProgressBar.Value = punt_BAR
                        labeltop.Text = "Lettura anagrafice clienti (CSV)" & Str(Int((ProgressBar.Value / ProgressBar.Maximum) * 100)) & "%"
                        tot_val3 = punt_BAR
                        Me.Refresh()
                    End If
                End If

                Dim Cursore As String

                Dim tCODI As String
                Dim tCODF As String
                Dim tRAGSOC As String
                Dim tINDIR As String
                Dim tPROVI As String
                Dim tLOCALI As String
                Dim tDESCRI As String
                Dim tTELEF As String
                Dim tCELLET As String
                Dim tFAX As String
                Dim tEMAIL As String
                Dim tPEC As String
                Dim tPARI As String
                Dim tCAP As String
                Dim tsetimp As String
                Dim tsettcf As String
                Dim testero As String
                Dim tbloccato As String
                Dim tdataINS As String

                Dim tCITTA As String
                Dim tREGIONE As String
                Dim tSTATO As String
                Dim tZoneH As String

                tCODI = Trim(UCase(flexTmp.TextMatrix(punt_REC, 0)))
                tCODF = Trim(flexTmp.TextMatrix(punt_REC, 5))
                tRAGSOC = Trim(UCase(flexTmp.TextMatrix(punt_REC, 2)))
                tINDIR = Trim(UCase(flexTmp.TextMatrix(punt_REC, 3)))
                tPROVI = Trim(UCase(flexTmp.TextMatrix(punt_REC, 4)))
                tLOCALI = Trim(UCase(flexTmp.TextMatrix(punt_REC, 1)))
                tCAP = Mid(Trim(flexTmp.TextMatrix(punt_REC, 6)) & Space(10), 1, 10)
                tTELEF = Trim(flexTmp.TextMatrix(punt_REC, 7))

                tCELLET = Trim(flexTmp.TextMatrix(punt_REC, 8))
                tsettcf = UCase(Trim(flexTmp.TextMatrix(punt_REC, 12)))
                tsetimp = UCase(Trim(flexTmp.TextMatrix(punt_REC, 10)))
                tbloccato = UCase(Trim(flexTmp.TextMatrix(punt_REC, 13)))
                testero = UCase(Trim(flexTmp.TextMatrix(punt_REC, 11)))
                tEMAIL = UCase(Trim(flexTmp.TextMatrix(punt_REC, 9)))
                ' Only the first two characters of column 14 are kept.
                tdataINS = Mid(UCase(Trim(flexTmp.TextMatrix(punt_REC, 14))), 1, 2)
                tPEC = ""
                If flexTmp.Cols > 15 Then
                    tPEC = UCase(Trim(flexTmp.TextMatrix(punt_REC, 15)))
                End If
                ' A literal NAZIONALITA' in column 4 is treated as empty.
                If tPROVI = "NAZIONALITA'" Then tPROVI = ""

                tDESCRI = ""
                tPARI = "IT"
                ' Column 5 holding the word ESTERO switches the marker from IT to EXT.
                If tCODF = "ESTERO" Then tPARI = "EXT"

                If tPROVI = "" Then
                    Cursore = tRAGSOC
                Else
                    If tRAGSOC = "" Then
                        Cursore = tPROVI
                    Else
                        Cursore = tPROVI & " - " & tRAGSOC
                    End If
                End If

                ' When the first four characters read as a year from 1901 to 2049, column 6 is
                ' taken as a date and reordered: "2023-04-15" becomes "15/04/2023".
                If Val(Mid(tCAP, 1, 4)) > 1900 And Val(Mid(tCAP, 1, 4)) < 2050 Then
                    tDESCRI = Mid(tCAP, 9, 2) & "/" & Mid(tCAP, 6, 2) & "/" & Mid(tCAP, 1, 4)
                End If

                If Cursore <> "" Then
                    Dim SX As Integer
                    ' When FindRow returns a negative index a new row is appended; otherwise the
                    ' matching row is overwritten, so a repeated code keeps the values of its last
                    ' occurrence.
                    SX = flexClienti.FindRow(tCODI, -1, 0, False, False)
                    If SX < 0 Then
                        flexClienti.AddItem("", -1)
                        SX = flexClienti.RowCount - 1
                    End If
                    flexClienti.TextMatrix(SX, 0) = tCODI
                    flexClienti.TextMatrix(SX, 1) = ""
                    flexClienti.TextMatrix(SX, 2) = Cursore
                    flexClienti.TextMatrix(SX, 3) = tPARI

                    flexClienti.TextMatrix(SX, 4) = tLOCALI
                    flexClienti.TextMatrix(SX, 5) = tDESCRI
                    Dim tSOTTOCONTO As String
                    tSOTTOCONTO = ""
                    ' Column 6 combines CSV columns 12 and 10, separated by a space.
                    flexClienti.TextMatrix(SX, 6) = tsettcf & " " & tsetimp
                    flexClienti.TextMatrix(SX, 7) = tbloccato
                    flexClienti.TextMatrix(SX, 8) = testero

                    flexClienti.TextMatrix(SX, 9) = tCELLET
                    flexClienti.TextMatrix(SX, 10) = tSOTTOCONTO

                    flexClienti.TextMatrix(SX, 11) = tTELEF
                    flexClienti.TextMatrix(SX, 12) = tPEC
                    flexClienti.TextMatrix(SX, 13) = tdataINS
                    flexClienti.TextMatrix(SX, 14) = tEMAIL

                    flexClienti.TextMatrix(SX, 15) = tSTATO
                    flexClienti.TextMatrix(SX, 16) = tCITTA
                    flexClienti.TextMatrix(SX, 17) = tFAX
                    flexClienti.TextMatrix(SX, 18) = tREGIONE
                    flexClienti.TextMatrix(SX, 19) = tZoneH

                    Dim isFound As Boolean
                    isFound = False

                    ' Only a 16-character value from column 15 is used for the seek on tag area
                    ' 54004. Any other value is cleared, but only after column 12 of the grid
                    ' already received it.
                    If Len(tPEC) = 16 Then
                        Dim mySql As String
                        mySql = "P_IVA = " & tPEC
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("54004"))
                        isFound = ApolloAPI.sx_Seek(mySql) <> 0
                    Else
                        tPEC = ""
                    End If


                    ' The lookups fall through: the name seek on 84004 runs only when the previous
                    ' seek found nothing.
                    If isFound = False Then
                        Dim mySql As String
                        mySql = "P_IVA = " & Cursore
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("84004"))
                        isFound = ApolloAPI.sx_Seek(mySql) <> 0
                    End If


                    ' The phone seek runs only for 11- or 13-character numbers, padded to the
                    ' 18-character key used with tag area 54005.
                    If (isFound = False) And (Len(tTELEF) = 11 Or Len(tTELEF) = 13) Then
                        Dim mySql As String
                        mySql = Mid(tTELEF & Space(18), 1, 18)
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("54005"))
                        isFound = ApolloAPI.sx_Seek(mySql) <> 0
                    End If

                End If

                cProgressivoC = cProgressivoC + 1
            Next


            ' Closes all Apollo areas once, after every row has been processed.
            ApolloAPI.sx_CloseAll()


            Connections.LicenseVerifier.RunProcess(SessionState.AppState.WebsiteUrl, False, False, False)
            Me.FrameImporta.Visible = False
        End Sub

        Private Sub ImportProducts()
            Dim ss As String
            Dim SX As Integer


            ss = ""
            Dim FILE_TO_INCLUDE As String
            FILE_TO_INCLUDE = EndpointTable(2, 0)

            CsvSupport.ExcelExport.LoadFileIntoGrid(FILE_TO_INCLUDE, flexTmp, True, _csvSeparator)

            ' Fewer than 7 columns is reported, but the grid is then widened to 9 columns so the
            ' reads of column 8 below still work.
            If flexTmp.Cols < 7 Then
                ss = ss & vbCrLf & "Formato in formato non corretto per   " & EndpointTable(2, 0)
            End If

            If flexTmp.Cols < 9 Then
                flexTmp.Cols = 9
            End If

            If flexTmp.RowCount < 1 Then
                ss = ss + vbCrLf + "Nessun record rilevato per    " + EndpointTable(2, 0)
            Else
                ' Row 0 is removed here when rows exist, whereas ImportClients processes rows
                ' starting from 0.
                flexTmp.RemoveItem(0)
            End If
            If ss <> "" Then
                MsgBox(ss, MsgBoxStyle.Information, "Importazione")
            End If

            For SX = 0 To flexTmp.RowCount - 1

                ' Builds a tab-separated row of nine values from CSV columns 1, 1 upper-cased and
                ' untrimmed, 2, 2, 4, 4, 8 (first two characters), 3 and 8 again.
                Dim sValue As String
                sValue = Trim(flexTmp.TextMatrix(SX, 1))
                sValue = sValue & vbTab & UCase(flexTmp.TextMatrix(SX, 1))
                sValue = sValue & vbTab & Trim(flexTmp.TextMatrix(SX, 2))
                sValue = sValue & vbTab & Trim(flexTmp.TextMatrix(SX, 2))
                sValue = sValue & vbTab & Trim(flexTmp.TextMatrix(SX, 4))
                sValue = sValue & vbTab & Trim(flexTmp.TextMatrix(SX, 4))
                sValue = sValue & vbTab & Mid(Trim(UCase(flexTmp.TextMatrix(SX, 8))), 1, 2)
                sValue = sValue & vbTab & Trim(flexTmp.TextMatrix(SX, 3))
                sValue = sValue & vbTab & Mid(Trim(UCase(flexTmp.TextMatrix(SX, 8))), 1, 2)

                flexProdotti.AddItem(sValue, -1)
            Next SX

            ' An extra column is added after the rows are loaded, and BaseOffset holds its index;
            ' for example, 9 columns become 10 and BaseOffset becomes 9.
            flexProdotti.Cols = flexProdotti.Cols + 1
            BaseOffset = flexProdotti.Cols - 1

        End Sub

        Private Function ExtractArchive(ByVal zipFilePath As String, ByVal ArrayIn As String, ByVal extractPath As String) As Boolean
            ' An empty or missing path shows a message and returns False. Otherwise the result is
            ' True even if individual entries failed, because each error is only shown in a
            ' message box.
            If zipFilePath <> "" AndAlso File.Exists(zipFilePath) Then
                ' Reset here and incremented once per extracted file, so it ends as the count of
                ' entries written.
                _browserTimeout = 0
                Dim options As New ParallelOptions()
                options.MaxDegreeOfParallelism = Environment.ProcessorCount ' Usa tutti i core disponibili

                ' Apri l'archivio ZIP
                Using archive As ZipArchive = ZipFile.OpenRead(zipFilePath)
                    ' The region value with its fixed prefix removed (RootPrefix), and the same
                    ' value with _COM turned into "/" (ReplacementText), are both stripped from
                    ' entry names. For example, a region ending in ABC_COM turns the entry
                    ' "ABC/x.txt" into "x.txt".
                    Dim RootPrefix As String = SessionState.AppState.ClientRegion.Replace("PIK_FVE_3_1_0_", "")
                    Dim ReplacementText As String = RootPrefix.Replace("_COM", "/")
                    Dim LastPath As String = ""
                    ' The trailing separator stops the containment test from accepting a sibling
                    ' folder such as "out2" when the root is "out".
                    Dim extractRoot As String = Path.GetFullPath(If(String.IsNullOrEmpty(extractPath), ".", extractPath))
                    If Not extractRoot.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                        extractRoot = extractRoot & Path.DirectorySeparatorChar
                    End If

                    ' Itera su ciascun file dentro l'archivio con parallelismo
                    Parallel.ForEach(archive.Entries,
                     options,
                     Sub(entry)
                         ' Crea il percorso completo per ogni file nell'archivio
                         Dim fname As String = entry.FullName.Replace(RootPrefix, "")
                         fname = fname.Replace(ReplacementText, "")
                         Dim filePath As String = Path.Combine(extractPath, fname)
                         ' Entries whose resolved path would fall outside the extraction root are
                         ' skipped without a message.
                         If Not Path.GetFullPath(Path.Combine(extractRoot, fname)).StartsWith(extractRoot, StringComparison.OrdinalIgnoreCase) Then
                             Return
                         End If

                         Try
                             ' Protezione con Mutex per evitare conflitti sui file
                             SessionState.AppState.IoSemaphore.WaitOne()

                             ' Assicurati che la directory esista
                             Dim dirPath As String = Path.GetDirectoryName(filePath)
                             ' LastPath is shared by all workers; it is read and written only
                             ' while the semaphore is held, and it lets consecutive entries in the
                             ' same folder skip the existence check.
                             If LastPath = "" Or LastPath <> dirPath Then
                                 LastPath = dirPath
                                 If Not Directory.Exists(dirPath) Then
                                     Directory.CreateDirectory(dirPath)
                                 End If
                             End If


                             ' Estrai il file
                             Using entryStream As Stream = entry.Open()
                                 ' File.Create overwrites any existing file with the same name.
                                 Using fileStream As FileStream = File.Create(filePath)
                                     entryStream.CopyTo(fileStream)
                                 End Using
                                 _browserTimeout = _browserTimeout + 1
                             End Using
                         Catch ex As IOException
                             MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                         Catch ex As NotSupportedException
                             MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                         Catch ex As Exception
                             MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                         Finally
                             ' Libera il Mutex anche in caso di errore
                             SessionState.AppState.IoSemaphore.Release()
                         End Try
                     End Sub)
                End Using
                Return True
            Else
                MsgBox("Archivio ZIP non trovato", MsgBoxStyle.Information, "Importazione")
                Return False
            End If

        End Function

        Private Function CheckArchive(ByVal zipFilePath As String, ByVal extractPath As String, ByVal ArrayIn As String) As Boolean

        End Function

        ''' <summary>
        ''' Returns the response body whatever the HTTP status, because GetAsync does not throw on
        ''' non-success codes. Failures come back as text starting with "Errore:", so callers must
        ''' check the content rather than catch exceptions.
        ''' </summary>
        Public Async Function FetchContentAsync(url As String) As Task(Of String)
            Dim client As New HttpClient()

            Try

                ' ConfigureAwait(False) lets the rest of the method continue off the UI thread;
                ' the method touches no controls.
                Dim response As HttpResponseMessage = Await client.GetAsync(url).ConfigureAwait(False)
                Dim content As String = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                Return content
            Catch ex As TaskCanceledException
                ' A cancelled request, which is how HttpClient reports a timeout, is mapped to
                ' this fixed message.
                Return "Errore: richiesta annullata per timeout (5 secondi)."
            Catch ex As Exception
                Return "Errore: " & ex.Message
            End Try
        End Function
    End Class
End Namespace
