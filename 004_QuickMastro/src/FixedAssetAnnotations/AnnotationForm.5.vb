' Exports this form's annotations to a temporary PDF and prints it, and imports asset lines into
' grids before passing them on to SyncAssetsToApollo. The print handler checks the year, asks
' BuildExportFile for a path, hands that path to ExcelExport.PrintExcelFile and deletes the file
' afterwards. BuildExportFile reads header fields from the first Apollo record. Then, for each of
' the three annotation types, it reloads FlexListAnnote, copies its rows into a freshly cloned
' grid as '~'-delimited text and exports that grid to the same path. The import handler asks for
' confirmation, then ImportAssetLines walks the lines loaded by LoadAssetListing, filling
' FlexCespiti and, where a matching ini file exists, FlexIniCespiti before each sync.
Imports System.IO
Imports UC_FLEXGRID
Imports Apollo
Imports QuickMastro
Imports Data
Imports AmountTools
Imports CsvSupport
Imports SessionState
Imports Resources2

Namespace FixedAssetAnnotations
Partial Class AnnotationForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the annotation export and then removes the temporary file, so no PDF is left behind
    ''' in the temp folder after printing.
    ''' </summary>
    Private Sub HandleExportClick(sender As System.Object, e As System.EventArgs) Handles cmdPrint.Click
        Dim FileName As String
        Dim pg As Integer

        ' Val reads only the leading numeric part, so an empty or non-numeric year gives 0 and
        ' aborts here, as does any year below 2000.
        If Val(txtAnno.Text) < 2000 Then
            MsgBoxOverrides.MsgBox("Inserire correttamente l'Anno. Operazione Abortita.", vbInformation, StringTable.GetString2(1720))
            Exit Sub
        End If
        ' The page number from the text box is passed to PrintExcelFile as its starting value; the
        ' value that comes back is stored in pg but not used afterwards.
        pg = Val(txtNumPag.Text)
        FileName = BuildExportFile("")
        ' If none of the three annotation types had rows, nothing in BuildExportFile writes to the
        ' path it deleted, so this check skips printing and deletion.
        If FileName <> "" And File.Exists(FileName) Then
            pg = ExcelExport.PrintExcelFile(FileName, pg, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, False, False, False, "")
            Try
                ' A failed delete is reported to the user but does not undo the print that already
                ' happened.
                System.IO.File.Delete(FileName)
            Catch ex As Exception
                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Returns the export path, which is a fresh temp name unless NomeFilePDF is given. Any file
    ''' already at that path is deleted before up to three grids are exported to it.
    ''' </summary>
    Private Function BuildExportFile(ByVal NomeFilePDF As String) As String
        ' GetRandomFileName yields a name such as "abcd1234.xyz". The extension is swapped for
        ' ".pdf" and the name is prefixed with the temp folder, giving a unique temp PDF path.
        BuildExportFile = System.IO.Path.GetRandomFileName()
        BuildExportFile = System.IO.Path.GetFileNameWithoutExtension(BuildExportFile) & ".pdf"
        BuildExportFile = System.IO.Path.GetTempPath() & BuildExportFile

        If NomeFilePDF <> "" Then
            BuildExportFile = NomeFilePDF
        End If
        ' Deleting first ensures the exported sections are not written on top of an older file at
        ' the same path.
        If System.IO.File.Exists(BuildExportFile) Then
            System.IO.File.Delete(BuildExportFile)
        End If
        BatchRunner.RunUnorderedBatch("", True)

        Dim RagioneSociale As String
        Dim CodiceFornitore As String
        Dim PIVAFor As String
        Dim CFFor As String
        Dim CodFor As String
        Dim Anno As String
        Dim Campo7 As String
        Dim Campo8 As String
        Dim Campo9 As String

        ' Moves to record 1 and reads every header field before closing, so all later text comes
        ' from that single record; the field names themselves come from the string table.
        ApolloAPI.sx_Go(1)
        RagioneSociale = ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim
        CodiceFornitore = ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim
        PIVAFor = ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim
        CFFor = ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim
        CodFor = ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim
        Anno = ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim
        Campo7 = ApolloAPI.sx_GetString(StringTable.GetString2(104120)).Trim
        Campo8 = ApolloAPI.sx_GetString(StringTable.GetString2(104130)).Trim
        Campo9 = ApolloAPI.sx_GetString(StringTable.GetString2(104140)).Trim
        ApolloAPI.sx_Close()

        Dim RiepilogoFornitore As String
        Dim RigaAggiuntiva As String

        RiepilogoFornitore = StringTable.GetString2(104150) & PIVAFor & StringTable.GetString2(104164) & CodiceFornitore & StringTable.GetString2(59918) & CFFor & StringTable.GetString2(480) & CodFor & StringTable.GetString2(480) & Anno
        RigaAggiuntiva = ""
        ' The extra header line is filled only when Campo8 holds a value, and it ends up in
        ' WcDataStampa for the export.
        If Campo8 <> "" Then
            RigaAggiuntiva = StringTable.GetString2(254102) & Campo8
        Else
            RigaAggiuntiva = ""
        End If

        Dim LS_FlexList As UC_DataGridView
        Dim TipoCaption As String
        Dim TipoAnnotazione As String
        Dim NumPagine As Integer
        Dim multiPage As Boolean
        Dim FlagStampa As Boolean
        Dim Intestazione As String
        Dim NomeLogo As String
        Dim PathAlternativoReport As String
        Dim WcDataStampa As String
        Dim LogoModello As String
        Dim intTmp As Integer
        Dim TipoDaStampare As Integer
        Dim TipoAnnotazioneDaFare As Integer
        Dim StrMaster, StrDetail, StrAnnot As String
        Dim TitoloRitorno As String
        Dim Tiporitorno As String

        NumPagine = Val(txtNumPag.Text)
        ' The comparison is case-insensitive because the path is upper-cased. The temp name built
        ' above always ends in .pdf, so the one-page decrement applies only when a caller passes
        ' an .xls name.
        If BuildExportFile.ToUpper.EndsWith(".XLS") Then
            NumPagine = Val(txtNumPag.Text) - 1
        End If
        ' Section counter passed to ExportGridToFile; it is bumped once before each non-empty type
        ' is exported, so the first exported section gets 2. If only types 0 and 2 have rows, they
        ' get 2 and 3.
        intTmp = 1
        FlagStampa = True
        Intestazione = Trim(RagioneSociale) & StringTable.GetString2(599522) & CodiceFornitore & StringTable.GetString2(104250) & PIVAFor & StringTable.GetString2(59918) & Trim(CFFor) & StringTable.GetString2(480) & CodFor
        TipoCaption = StringTable.GetString2(599540)
        NomeLogo = ""
        WcDataStampa = RigaAggiuntiva
        PathAlternativoReport = ""
        LogoModello = ""
        ' The combo selection is saved here and put back after the loop, because the loop reloads
        ' FlexListAnnote once for each type.
        TipoAnnotazioneDaFare = cmbTipoAnnotazione.SelectedIndex
        ' Type 0 is contract revenue, type 1 is contract costs and type 2 is purchase-invoice
        ' costs, as the section titles below show.
        For TipoAnnot As Integer = 0 To 2
            FlexAnnote.Visible = False

            FlexListAnnote.RowCount = 0
            LoadAnnotations(TipoAnnot)
            ' Types whose reload leaves FlexListAnnote empty are skipped entirely: no title, no
            ' grid and no intTmp increment.
            If (FlexListAnnote.RowCount - 1) >= 0 Then
                LS_FlexList = New UC_DataGridView
                ' The grid is cloned from FlexListAnnote and then emptied, so it keeps the source
                ' grid's setup but starts with no rows; the column layout below is then applied on
                ' top.
                LS_FlexList.Clone(FlexListAnnote)
                LS_FlexList.Clear()
                LS_FlexList.RowCount = 0
                TitoloRitorno = ""
                If TipoAnnot = 0 Then
                    TitoloRitorno = "RICAVI DA CONTRATTO CON FORNITORE NEL " & txtAnno.Text
                End If
                If TipoAnnot = 1 Then
                    TitoloRitorno = "COSTI DA CONTRATTO CON FORNITORE NEL " & txtAnno.Text
                End If
                If TipoAnnot = 2 Then
                    TitoloRitorno = "COSTI DA FATTURA PASSIVA DEL " & txtAnno.Text
                End If

                'stampa aspetto
                With LS_FlexList
                    ' Type 0 gets three visible columns and types 1 and 2 get five; these counts
                    ' must match the number of '~'-separated fields built for each row below.
                    If TipoAnnot = 0 Then
                        .Cols = 3
                        .ColHidden(0) = False
                        .ColHidden(1) = False
                        .ColHidden(2) = False
                        .HeaderTextValue(0, "Data")
                        .HeaderTextValue(1, "Descrizione causale")
                        .HeaderTextValue(2, "Prezzo")
                        .ColWidth(0) = 80
                        .ColWidth(1) = 600
                        .ColWidth(2) = 100
                        .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
                        .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
                        .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
                    End If
                    If TipoAnnot = 1 Then
                        .Cols = 5
                        .ColHidden(0) = False
                        .ColHidden(1) = False
                        .ColHidden(2) = False
                        .ColHidden(3) = False
                        .ColHidden(4) = False
                        .HeaderTextValue(0, "Data consegna")
                        .HeaderTextValue(1, "N.documento")
                        .HeaderTextValue(2, "Data")
                        .HeaderTextValue(3, "Listino lordo unitario")
                        .HeaderTextValue(4, "Prezzo netto unitario")
                        .ColWidth(0) = 80
                        .ColWidth(1) = 600
                        .ColWidth(2) = 100
                        .ColWidth(3) = 100
                        .ColWidth(4) = 100
                        .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
                        .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
                        .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
                        .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
                        .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
                    End If
                    If TipoAnnot = 2 Then
                        .Cols = 5
                        .ColHidden(0) = False
                        .ColHidden(1) = False
                        .ColHidden(2) = False
                        .ColHidden(3) = False
                        .ColHidden(4) = False
                        .HeaderTextValue(0, "N.Doc.")
                        .HeaderTextValue(1, "Data doc.")
                        .HeaderTextValue(2, "Data scad.")
                        .HeaderTextValue(3, "Quantita")
                        .HeaderTextValue(4, "Importo")
                        .ColWidth(0) = 80
                        .ColWidth(1) = 600
                        .ColWidth(2) = 100
                        .ColWidth(3) = 100
                        .ColWidth(4) = 100
                        .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
                        .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
                        .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
                        .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
                        .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
                    End If
                End With

                'STEP 01 controllo tipo del caption
                '------------------------------------------------------------------
                TipoCaption = TitoloRitorno
                Dim clsStamp As New DateFormatter

                With clsStamp
                    ' Every row of FlexListAnnote becomes one row of the export grid, in the same
                    ' order.
                    For intrig0010 As Integer = 0 To FlexListAnnote.RowCount - 1
                        TipoAnnotazione = ""
                        If TipoAnnot = 0 Then
                            ' Column 3 of the source row has two string-table markers stripped out
                            ' before it is used as the description text.
                            StrMaster = FlexListAnnote.TextMatrix(intrig0010, 3).Replace(StringTable.GetString2(599766), "").Replace(StringTable.GetString2(599780), "")
                            StrDetail = FlexListAnnote.TextMatrix(intrig0010, 4)
                            ' The amount in column 4 is parsed with AmountFormatter.ParseAmount
                            ' and reformatted with the string-table format, so the printout shows
                            ' a normalised figure rather than the raw grid text.
                            StrDetail = .Format(Formatting.AmountFormatter.ParseAmount(FlexListAnnote.TextMatrix(intrig0010, 4)), StringTable.GetString2(554766))
                            ' Three fields are joined with '~' (source column 1, cleaned
                            ' description, formatted amount), matching the three columns set for
                            ' type 0.
                            TipoAnnotazione = FlexListAnnote.TextMatrix(intrig0010, 1) & "~" & StrMaster.TrimEnd & "~" & StrDetail

                        End If

                        If TipoAnnot = 1 Then
                            StrMaster = FlexListAnnote.TextMatrix(intrig0010, 4)
                            StrDetail = FlexListAnnote.TextMatrix(intrig0010, 5)
                            StrAnnot = FlexListAnnote.TextMatrix(intrig0010, 6)
                            ' The raw text read into StrMaster, StrDetail and StrAnnot just above
                            ' is overwritten by the formatted versions, so only the formatted
                            ' values reach the row.
                            TipoAnnotazione = FlexListAnnote.TextMatrix(intrig0010, 3).Replace(StringTable.GetString2(599766), "").Replace(StringTable.GetString2(599780), "")
                            StrMaster = .Format(Formatting.AmountFormatter.ParseAmount(FlexListAnnote.TextMatrix(intrig0010, 4)), StringTable.GetString2(554766))
                            StrDetail = .Format(Formatting.AmountFormatter.ParseAmount(FlexListAnnote.TextMatrix(intrig0010, 5)), StringTable.GetString2(554766))
                            StrAnnot = .Format(Formatting.AmountFormatter.ParseAmount(FlexListAnnote.TextMatrix(intrig0010, 6)), StringTable.GetString2(554766))
                            ' Five fields are joined with '~': source column 1, cleaned column 3,
                            ' and the formatted amounts from columns 4, 5 and 6, matching the five
                            ' columns set for this type.
                            TipoAnnotazione = FlexListAnnote.TextMatrix(intrig0010, 1) & "~" & TipoAnnotazione.TrimEnd & "~" & StrMaster & "~" & StrDetail & "~" & StrAnnot

                        End If
                        ' Type 2 builds its row exactly like type 1; only the headers set earlier
                        ' differ.
                        If TipoAnnot = 2 Then
                            StrMaster = FlexListAnnote.TextMatrix(intrig0010, 4)
                            StrDetail = FlexListAnnote.TextMatrix(intrig0010, 5)
                            StrAnnot = FlexListAnnote.TextMatrix(intrig0010, 6)
                            TipoAnnotazione = FlexListAnnote.TextMatrix(intrig0010, 3).Replace(StringTable.GetString2(599766), "").Replace(StringTable.GetString2(599780), "")
                            StrMaster = .Format(Formatting.AmountFormatter.ParseAmount(FlexListAnnote.TextMatrix(intrig0010, 4)), StringTable.GetString2(554766))
                            StrDetail = .Format(Formatting.AmountFormatter.ParseAmount(FlexListAnnote.TextMatrix(intrig0010, 5)), StringTable.GetString2(554766))
                            StrAnnot = .Format(Formatting.AmountFormatter.ParseAmount(FlexListAnnote.TextMatrix(intrig0010, 6)), StringTable.GetString2(554766))
                            TipoAnnotazione = FlexListAnnote.TextMatrix(intrig0010, 1) & "~" & TipoAnnotazione.TrimEnd & "~" & StrMaster & "~" & StrDetail & "~" & StrAnnot
                        End If
                        LS_FlexList.AddItem(TipoAnnotazione)
                    Next

                End With
                intTmp += 1
                '------------------------------------------------------------------------------------------------------------------------------------
                'STEP 03 caricare intestazione documento
                '------------------------------------------------------------------------------------------------------------------------------------
                Tiporitorno = Mid(AppState.CurrentDateTimeText, 7, 4) & "-1-1"
                TipoDaStampare = NumPagine
                multiPage = True
                ' Each non-empty type is exported to the same path with multiPage set, passing
                ' intTmp so the sections can be told apart.
                ExcelExport.ExportGridToFile(BuildExportFile, LS_FlexList, FlagStampa, Intestazione, TipoCaption, NomeLogo, WcDataStampa, PathAlternativoReport, LogoModello, True, TipoDaStampare, Tiporitorno, multiPage, intTmp, 0)
            End If
        Next
        ' Puts back the selection saved before the loop and then refreshes the import buttons.
        cmbTipoAnnotazione.SelectedIndex = TipoAnnotazioneDaFare
        RefreshImportButtons()

    End Function
    ''' <summary>
    ''' The import replaces data that was already loaded, so the confirmation defaults to No through
    ''' vbDefaultButton2.
    ''' </summary>
    Private Sub HandleResetClick(sender As System.Object, e As System.EventArgs) Handles cmdImportCespiti.Click
        If MsgBoxOverrides.MsgBox("Procedere con l'importazione dei cespiti?" & vbCrLf & "Attenzione: saranno cancellate le informazioni già caricate.", vbQuestion + vbYesNo + vbDefaultButton2, StringTable.GetString2(1720)) = vbYes Then
            ImportAssetLines()
            RefreshImportButtons()
        End If
    End Sub

    ''' <summary>
    ''' Processes the loaded lines in order. A line whose worksheet read fails is reported and
    ''' skipped, but the first blank line ends the whole import.
    ''' </summary>
    Private Sub ImportAssetLines()
        Dim FileIni As String
        Dim nomeFile As Object
        Dim DaFile As String
        Dim CodArt As String
        Dim Msg As String

        Msg = ""
        LoadAssetListing()
        ' Starts at index 1, so element 0 of _importedLines is never processed.
        For CNTCN As Integer = 1 To UBound(_importedLines)
            ' A blank line exits the Sub rather than continuing, so any lines after it are
            ' ignored.
            If Trim(_importedLines(CNTCN)) <> "" Then
                ' The asset code is taken from up to 75 characters starting at position 61
                ' (positions 61–135) and trimmed; DaFile takes positions 1–50 but is not used
                ' afterwards.
                CodArt = Trim(Mid(_importedLines(CNTCN), 61, 75))
                DaFile = Trim(Mid(_importedLines(CNTCN), 1, 50))

                'caricamento dati cespiti programma
                Msg = ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, CodArt, FlexCespiti)
                ' On a read error the message is shown and the loop moves on to the next line
                ' without touching FlexIniCespiti.
                If Msg <> "" Then
                    MsgBoxOverrides.MsgBox(Msg, vbExclamation, StringTable.GetString2(1720))
                    Continue For
                End If
                'caricamento dati cespiti ini
                FileIni = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty) & "\"
                ' From here on the code comes from row 0, column 2 of FlexCespiti, not from the
                ' imported line, and it drives both the ini file name and the ini read.
                CodArt = FlexCespiti.TextMatrix(0, 2)
                nomeFile = DateFormatter.Right(Trim(CodArt), 2)
                ' The file name joins "SoccorsoCespiti", the ini tag, the two-character value
                ' DateFormatter.Right derives from the code, and ".ini".
                FileIni = FileIni + "SoccorsoCespiti" + AppState.IniTag + nomeFile + ".ini"
                If File.Exists(FileIni) Then

                    Msg = ExcelExport.ReadWorksheetIntoGrid(FileIni, CodArt, FlexIniCespiti)
                    ' Sync runs only after both the worksheet read and the ini read succeed.
                    If Msg = "" Then
                        SyncAssetsToApollo()
                    Else
                        MsgBoxOverrides.MsgBox(Msg, vbExclamation, StringTable.GetString2(1720))
                        FlexIniCespiti.Clear()
                    End If
                Else
                    ' Clearing here stops ini data from an earlier line from being carried over to
                    ' an asset that has no ini file.
                    FlexIniCespiti.Clear()
                End If
            Else
                Exit Sub
            End If
        Next
    End Sub
End Class
End Namespace
