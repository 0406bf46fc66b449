' Shows the lines of one stored invoice in an editable grid, lets the user mark which lines to
' keep, and rewrites the stored records with those lines regrouped. ImportData fills the grid from
' the table picked by ImportMode, ImportKind and YearCode, one 15-line record after another. The
' import button calls SaveSelectedRows, which runs PreparaRighe to pack the grid lines into
' 15-line blocks, then replaces the stored records with those blocks. Grid row numbers index
' GrigliaC_TestoRiga, so each line's raw text travels by row number from load to save. ExitCode
' and CopyRowsOut report the outcome to the caller.
Imports Microsoft.VisualBasic.Compatibility
Imports Resources2

Namespace Dialogs12
''' <summary>
''' All loading and saving state lives in the public fields, which ImportData and SaveSelectedRows
''' read, and in the fixed-size GrigliaC_ arrays, which hold indices 0 to 5000.
''' </summary>
Friend Class InvoiceImportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load sets it to 27. Only cmdImporta_Click sets it to 0, after SaveSelectedRows returns True.
    ''' Esc and the cancel button set 27 again.
    ''' </summary>
    Public ExitCode As Short 'Indica l'uscita con o meno da OK
    ''' <summary>
    ''' Key of the invoice records that are loaded and later replaced. In the mode compared with
    ''' entry 55262 it is padded to 10 characters and placed inside a composite seek key.
    ''' </summary>
    Public RecordKey As String
    ''' <summary>
    ''' Compared with several string-table entries to choose the table family that both ImportData
    ''' and SaveSelectedRows open. One value makes both methods skip all work and return False. It
    ''' is also compared with each record's type field to set the sign of the quantity.
    ''' </summary>
    Public ImportMode As String
    ''' <summary>
    ''' Chooses, from 1 to 4, which table of the family is opened. It also selects description
    ''' records ImportKind, ImportKind+4 and ImportKind+8, and indexes
    ''' SessionState.AppState.RecentFiles to decide column visibility.
    ''' </summary>
    Public ImportKind As Short
    ''' <summary>
    ''' Year used in file names, in the filter and in the composite key. When it equals
    ''' SessionState.AppState.ClientNote, a BatchRunner routine opens the table instead of a
    ''' per-year archive file.
    ''' </summary>
    Public YearCode As String
    ''' <summary>
    ''' cmdImporta_Click passes this to SaveSelectedRows as the group label stored with the selected
    ''' lines.
    ''' </summary>
    Public TargetName As String
    ''' <summary>
    ''' Set by ImportData to the prefixed tag read from a description record. It stays empty when no
    ''' tag was read.
    ''' </summary>
    Public ImportTag As String
    ''' <summary>
    ''' Set by ImportData to the type field of the first record found for the key.
    ''' </summary>
    Public SourceTag As String

    ''' <summary>
    ''' Count of output lines, real and padding, that PreparaRighe wrote into GrigliaC_RigheOut.
    ''' Every run is padded to a multiple of 15, so SaveSelectedRows writes one record per 15 of
    ''' them.
    ''' </summary>
    Dim NumRigheScritte As Short
    ''' <summary>
    ''' Count of selected lines gathered by the second pass of PreparaRighe. CopyRowsOut returns it,
    ''' and it stays 0 until PreparaRighe has run.
    ''' </summary>
    Dim NumContatoriSel As Short
    ''' <summary>
    ''' Parsed fields of the 15 lines of the record being read, indexed 1 to 15 and overwritten for
    ''' each record. Only the grid keeps the results between records.
    ''' </summary>
    Dim GrigliaC_Righe(5000) As Accounting.RecordExporter.StringLayoutTwo
    ''' <summary>
    ''' Value field of each of those 15 lines, 0 for lines without a code. It is shown formatted in
    ''' hidden column 11.
    ''' </summary>
    Dim GrigliaC_Valore(5000) As Decimal
    ''' <summary>
    ''' Raw text of the selected lines, filled compactly from index 1 by PreparaRighe and read by
    ''' CopyRowsOut.
    ''' </summary>
    Dim GrigliaC_RigaFattura(5000) As String
    ''' <summary>
    ''' Column 11 values read back by PreparaRighe. They are indexed by output position in the first
    ''' and third passes and by selection order in the second.
    ''' </summary>
    Dim GrigliaC_Qta(5000) As Double
    ''' <summary>
    ''' Column 13 line numbers, indexed the same way as GrigliaC_Qta.
    ''' </summary>
    Dim GrigliaC_ListNumGross(5000) As Short
    ''' <summary>
    ''' Raw fixed-width text of each loaded line, indexed by the grid row AddItem returned. It
    ''' matches the grid only while rows keep their load order, which is why column sorting is
    ''' switched off.
    ''' </summary>
    Dim GrigliaC_TestoRiga(5000) As String
    ''' <summary>
    ''' Output lines in write order, 15 per stored record. Padding lines are Space(200).
    ''' </summary>
    Dim GrigliaC_RigheOut(5000) As String
    Dim GrigliaC_NumeroFattura(5000) As Decimal
    ''' <summary>
    ''' Group label of each output line. SaveSelectedRows reads only the label of the first line of
    ''' each block.
    ''' </summary>
    Dim GrigliaC_Gruppo(5000) As String
    Dim DescrizioneAlt As String
    ''' <summary>
    ''' Description field of the last record ImportData positioned on, or fixed text in the mode
    ''' compared with entry 50566.
    ''' </summary>
    Dim DescrizioneCorrente As String
    ''' <summary>
    ''' DescrizioneModo3 and DescrizioneModo2 hold the description field of records ImportKind+8 and
    ''' ImportKind+4. Each is read only in the modes that position there.
    ''' </summary>
    Dim DescrizioneModo3 As String
    Dim DescrizioneModo2 As String
    Dim DescrizioneModo1 As String

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, so the sizes set there replace the designer's sizes.
        ImpostaDimensioni()
    End Sub

    ''' <summary>
    ''' Fits the form to the main screen with margins and caps the width. Example: a 1920 by 1080
    ''' screen gives width 1870, cut to 1300, and height 980.
    ''' </summary>
    Private Sub ImpostaDimensioni()
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 100
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 50
        If Me.Width > 1300 Then Me.Width = 1300
    End Sub

    ''' <summary>
    ''' Copies the selected lines that the last PreparaRighe call collected into the caller's arrays
    ''' from index 1 and returns their count. Before any save the count is 0, so nothing is copied.
    ''' Each array passed in needs an upper bound of at least the returned count. Quantities are
    ''' converted from Double to Decimal on the way out.
    ''' </summary>
    Public Function CopyRowsOut(ByRef MArrR() As String, ByRef MArrQ() As Decimal, ByRef MArrList() As Short) As Short
        Dim I As Integer
        CopyRowsOut = NumContatoriSel
        For I = 1 To NumContatoriSel
            MArrR(I) = GrigliaC_RigaFattura(I)
            MArrQ(I) = CDec(GrigliaC_Qta(I))
            MArrList(I) = GrigliaC_ListNumGross(I)
        Next
    End Function

    ''' <summary>
    ''' Counts rows carrying the selected marker in column 10. Hidden blank slots count too, since
    ''' both ImportData and the select-all box can mark them. With zero selected, a message is shown
    ''' and the dialog stays open. A count equal to RowCount - 1 is refused the same way. Otherwise
    ''' the invoice is rewritten with TargetName as the label of the selected lines, and the dialog
    ''' closes, with ExitCode 0 only when SaveSelectedRows returns True.
    ''' </summary>
    Private Sub cmdImporta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImporta.Click
        Dim TmpRowG As Integer
        Dim InvoiceSel As Short
        InvoiceSel = 0
        With flexFatture
            For TmpRowG = 0 To (.RowCount - 1)
                ' Row 0 is included, and so are the hidden empty slots, which start selected like
                ' the rest of their record.
                If Trim$(.TextMatrix(TmpRowG, 10)) = StringTable.GetString2(8578) Then
                    InvoiceSel = InvoiceSel + 1
                End If
            Next TmpRowG
        End With

        If InvoiceSel = 0 Then
            RalveTra.MsgBoxOverrides.MsgBox("Non è stata selezionata nessuna fattura.", MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Exit Sub
        Else
            If InvoiceSel = (flexFatture.RowCount - 1) Then
                RalveTra.MsgBoxOverrides.MsgBox("Non puoi importare tutte le fatture del Cliente", MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Else
                ' If the save returns False, ExitCode keeps the 27 set at Load, but the form still
                ' closes.
                If SaveSelectedRows(TargetName) Then ExitCode = 0
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Esc closes the form the same way the cancel button does, with ExitCode 27. The key character
    ''' is written back unchanged. Only a zero character is marked handled, so every other key goes
    ''' on as normal.
    ''' </summary>
    Private Sub frmLOADFATTUREPA_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 Then
            ExitCode = 27
            Me.Close()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resets flexFatture and sets its 14 columns: widths, alignment, header texts, hidden columns
    ''' and editing behaviour. The hidden columns 11 and 13 still carry data that PreparaRighe reads
    ''' back. Column 9 is both the visible status and the pass marker, and column 10 is the
    ''' selection marker.
    ''' </summary>
    Private Sub ImpostaGriglia()
        With flexFatture
            ' Dropping RowCount to 0 before growing it again leaves no text from an earlier load
            ' in the grid.
            .Clear()
            .RowCount = 0
            .RowCount = 400
            .FixedRows = 1
            .FixedCols = 0

            .Font = VB6.FontChangeName(.Font, "Arial")
            .Font = VB6.FontChangeSize(.Font, 8)

            ' 5000 matches the bounds of the GrigliaC_ arrays and the row limit that ImportData
            ' checks. ImportData sets RowCount to 0 again before it adds lines.
            .RowCount = 5000
            .Cols = 14

            ' Column 10 holds the selection marker and is typed Boolean. The width set here is
            ' replaced by the 80 set a few lines below.
            .ColDataType(10) = GetType(Boolean)
            .ColWidth(10) = 50
            .ColWidth(0) = 110
            .ColWidth(1) = 450
            .ColWidth(2) = 60
            .ColWidth(3) = 50
            .ColWidth(4) = 100
            .ColWidth(5) = 100
            .ColWidth(6) = 50
            .ColWidth(7) = 100
            .ColWidth(9) = 90
            .ColWidth(10) = 80
            .ColWidth(11) = 45
            .ColWidth(12) = 45
            .ColWidth(13) = 45

            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleCenter

            .HeaderTextValue(0, StringTable.GetString2(31266))
            .HeaderTextValue(1, StringTable.GetString2(28800))
            .HeaderTextValue(2, StringTable.GetString2(28826))
            .HeaderTextValue(3, StringTable.GetString2(28838))
            .HeaderTextValue(4, StringTable.GetString2(31378))
            .HeaderTextValue(5, StringTable.GetString2(28878))
            .HeaderTextValue(6, StringTable.GetString2(28896))
            .HeaderTextValue(7, StringTable.GetString2(28908))
            .HeaderTextValue(8, StringTable.GetString2(28926))
            .HeaderTextValue(9, StringTable.GetString2(159470))
            .HeaderTextValue(10, StringTable.GetString2(48626))
            .HeaderTextValue(11, StringTable.GetString2(29994))
            .HeaderTextValue(12, StringTable.GetString2(28976))
            .HeaderTextValue(13, StringTable.GetString2(29026))

            ' Column 3 takes at most two typed characters. At load it shows characters 115 to 119
            ' of the line text.
            CType(.Columns(3), DataGridViewTextBoxColumn).MaxInputLength = 2

            ' These columns are hidden but still filled. Column 11 holds the formatted value and
            ' column 13 the line number, and PreparaRighe reads both back through Val.
            .ColHidden(8) = True
            .ColHidden(11) = True
            .ColHidden(12) = True
            .ColHidden(13) = True

            ' When the RecentFiles entry for ImportKind converts to 4 or 0, columns 3, 4 and 7 are
            ' hidden as well. Column 11 is already hidden.
            If CDbl(SessionState.AppState.RecentFiles(ImportKind)) = 4 Or CDbl(SessionState.AppState.RecentFiles(ImportKind)) = 0 Then
                .ColHidden(3) = True
                .ColHidden(4) = True
                .ColHidden(7) = True
                .ColHidden(11) = True
            End If

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            ' Typing starts an edit, so the user can change cell text, including the selection
            ' marker, before saving.
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            ' Sorting stays off so that grid row numbers keep matching the GrigliaC_TestoRiga
            ' indices filled at load time.
            For Each Colonna As DataGridViewColumn In .Columns
                Colonna.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
    End Sub

    ''' <summary>
    ''' Returns True only when the grid was filled. It reads description texts from the year's base
    ''' file, opens the table chosen by mode, kind and year, filters by year and seeks the key. It
    ''' then reads the consecutive records carrying that key, 15 lines each. A missing file, a
    ''' failed seek or the 5000-row limit shows a message and returns False. In the last case the
    ''' rows already added stay in the grid.
    ''' </summary>
    Public Function ImportData() As Boolean
        Dim CaricatoOk As Boolean
        Dim NumBlocchi As Integer
        Dim NomeFileArchivio As String
        Dim RecordGo As Integer
        Dim NumeroRigaLetta As Integer
        Dim TestoRiga As String
        Dim IndiceRiga As Integer
        Dim IndiceBlocco As Integer
        Dim TipoRecord As String
        Dim RigaGriglia As Integer
        Dim ChiaveLetta As String
        Dim Descrizione As String
        Dim CampoLetto As String
        Dim Progressivo As Integer
        Dim ChiaveRicerca As String
        Dim NumRec As Integer
        Dim Conta As Integer
        Dim CondizioneChiave As String
        Dim FileAperto As Integer
        Dim ChiaveOrdine As String
        Dim DescrizioneTag As String
        Dim NomeFileBase As String
        ' Working copies of the public fields, so padding Chiave below leaves RecordKey unchanged.
        Dim Anno As String = YearCode
        Dim Chiave As String = RecordKey
        Dim Modo As String = ImportMode

        ' For this mode value nothing is loaded and the grid is left untouched. CaricatoOk stays
        ' False.
        If Modo <> StringTable.GetString2(54278) Then
            ImpostaGriglia()

            CaricatoOk = False

            ' Base file name built from client fields plus the year. Its existence is tested with
            ' the suffix from entry 90252 appended.
            NomeFileBase = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ClientFileName & Anno

            If Dir(NomeFileBase & StringTable.GetString2(90252)) = "" Then
                RalveTra.MsgBoxOverrides.MsgBox("Manca il File " & NomeFileBase, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Else
                ' The base file supplies only description texts. It is closed again before the
                ' invoice table is opened.
                Data.BatchRunner.ScanOffsetTertiary = Data.BatchRunner.TryOpenUniqueFile(NomeFileBase, "", StringTable.GetString2(396))

                DescrizioneTag = ""

                ' In this mode RecordGo ends at ImportKind+4, so the shared read below takes
                ' DescrizioneCorrente from that record.
                If Modo = StringTable.GetString2(54286) Then
                    RecordGo = ImportKind
                    ' The tag is read from record ImportKind.
                    Apollo.ApolloAPI.sx_Go(RecordGo)
                    DescrizioneTag = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77052)).Trim()
                    RecordGo = ImportKind + 4
                    Apollo.ApolloAPI.sx_Go(RecordGo)
                    DescrizioneModo2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim()
                End If

                ' In these two modes both the description and the tag come from record
                ' ImportKind+8.
                If Modo = StringTable.GetString2(50548) Or Modo = StringTable.GetString2(50566) Then
                    RecordGo = ImportKind + 8
                    Apollo.ApolloAPI.sx_Go(RecordGo)
                    DescrizioneModo3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim()
                    DescrizioneTag = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77052)).Trim()
                End If

                ' RecordGo holds whatever the branches above left, or its default of zero in the
                ' other modes. DescrizioneCorrente therefore comes from the last description
                ' record chosen.
                Apollo.ApolloAPI.sx_Go(RecordGo)
                DescrizioneCorrente = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim()
                Apollo.ApolloAPI.sx_Close()

                ' In this mode the text read above is replaced by fixed text, which DescrizioneAlt
                ' also receives.
                If Modo = StringTable.GetString2(50566) Then
                    DescrizioneCorrente = StringTable.GetString2(90996)
                    DescrizioneAlt = StringTable.GetString2(90996)
                End If

                ' A tag that was found gets a fixed prefix. An empty tag stays empty, so ImportTag
                ' stays empty too.
                If DescrizioneTag <> "" Then DescrizioneTag = StringTable.GetString2(666) & Trim(DescrizioneTag)

                ' Unpadded key, kept for comparing each record's key in the read loop even after
                ' Chiave has been padded.
                ChiaveOrdine = Chiave

                ' Each mode block opens one table. For the year equal to ClientNote, a BatchRunner
                ' routine per ImportKind opens it. Otherwise an archive file for that year, named
                ' from a per-kind client field, is checked for existence, opened and given the
                ' index order of entry 30350.
                If Modo = StringTable.GetString2(54286) Then
                    If Anno = SessionState.AppState.ClientNote Then
                        Select Case ImportKind
                            Case 1
                                Data.BatchRunner.OpenReportExtraColumnADTable("", True)
                            Case 2
                                Data.BatchRunner.AcquireOrderLock("")
                            Case 3
                                Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
                            Case 4
                                Data.BatchRunner.RunScanSequence("", True)
                        End Select
                    Else
                        Select Case ImportKind
                            Case 1
                                NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonAllText & Anno & StringTable.GetString2(90252)
                            Case 2
                                NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonChartText & Anno & StringTable.GetString2(90252)
                            Case 3
                                NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonYesterdayText & Anno & StringTable.GetString2(90252)
                            Case 4
                                NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonArchiveText & Anno & StringTable.GetString2(90252)
                        End Select
                        ' A missing archive calls sx_CloseAll, shows the file name and year, and
                        ' jumps to the exit with CaricatoOk still False.
                        If Dir(NomeFileArchivio) = "" Then
                            RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & NomeFileArchivio & StringTable.GetString2(90300) & Anno, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                            Apollo.ApolloAPI.sx_CloseAll()
                            GoTo Exit_ImportData
                        End If
                        FileAperto = Data.BatchRunner.TryOpenUniqueFile(NomeFileArchivio, "", StringTable.GetString2(396))
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                    End If
                End If

                ' Same pattern for the second mode, with its own opening routines and archive name
                ' fields.
                If Modo = StringTable.GetString2(50548) Then
                    If Anno = SessionState.AppState.ClientNote Then
                        Select Case ImportKind
                            Case 1
                                Data.BatchRunner.RunOrderFive("", True)
                            Case 2
                                Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
                            Case 3
                                Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
                            Case 4
                                Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
                        End Select
                    Else
                        Select Case ImportKind
                            Case 1
                                NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonLinkText & Anno & StringTable.GetString2(90252)
                            Case 2
                                NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonSplitText & Anno & StringTable.GetString2(90252)
                            Case 3
                                NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonUnlinkText & Anno & StringTable.GetString2(90252)
                            Case 4
                                NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonMergeText & Anno & StringTable.GetString2(90252)
                        End Select
                        If Dir(NomeFileArchivio) = "" Then
                            RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & NomeFileArchivio & StringTable.GetString2(90300) & Anno, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                            Apollo.ApolloAPI.sx_CloseAll()
                            GoTo Exit_ImportData
                        End If
                        FileAperto = Data.BatchRunner.TryOpenUniqueFile(NomeFileArchivio, "", StringTable.GetString2(396))
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                    End If
                End If

                ' Same pattern for the third mode. This is the mode where DescrizioneCorrente was
                ' replaced by fixed text above.
                If Modo = StringTable.GetString2(50566) Then
                    If Anno = SessionState.AppState.ClientNote Then
                        Select Case ImportKind
                            Case 1
                                Data.BatchRunner.RunTertiaryScanWithRetry("", True)
                            Case 2
                                Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
                            Case 3
                                Data.BatchRunner.RunQuinaryScanWithRetry("", True)
                            Case 4
                                Data.BatchRunner.RunSenaryScanWithRetry("", True)
                        End Select
                    Else
                        Select Case ImportKind
                            Case 1
                                NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonReturnText & Anno & StringTable.GetString2(90252)
                            Case 2
                                NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonBookText & Anno & StringTable.GetString2(90252)
                            Case 3
                                NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonShipText & Anno & StringTable.GetString2(90252)
                            Case 4
                                NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonRestoreText & Anno & StringTable.GetString2(90252)
                        End Select
                        If Dir(NomeFileArchivio) = "" Then
                            RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & NomeFileArchivio & StringTable.GetString2(90300) & Anno, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                            Apollo.ApolloAPI.sx_CloseAll()
                            GoTo Exit_ImportData
                        End If
                        FileAperto = Data.BatchRunner.TryOpenUniqueFile(NomeFileArchivio, "", StringTable.GetString2(396))
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                    End If
                End If

                ' The fourth mode has a single table for every ImportKind, so there is no Select
                ' Case here.
                If Modo = StringTable.GetString2(55262) Then
                    If Anno = SessionState.AppState.ClientNote Then
                        Data.BatchRunner.OpenReportExtraColumnALTable("", True)
                    Else
                        NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonInvoiceText & Anno & StringTable.GetString2(90252)
                        If Dir(NomeFileArchivio) = "" Then
                            RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & NomeFileArchivio & StringTable.GetString2(90300) & Anno, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                            Apollo.ApolloAPI.sx_CloseAll()
                            GoTo Exit_ImportData
                        End If
                        FileAperto = Data.BatchRunner.TryOpenUniqueFile(NomeFileArchivio, "", StringTable.GetString2(396))
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                    End If
                End If

                ' The year, wrapped on both sides by entry 1978, is appended to the filter text
                ' from entry 91022. That filter is both set and queried before the seek.
                CondizioneChiave = StringTable.GetString2(1978) & Anno & StringTable.GetString2(1978)
                Dim Filtro As String = StringTable.GetString2(91022) & CondizioneChiave
                Apollo.ApolloAPI.sx_SetFilter(Filtro)
                Conta = Apollo.ApolloAPI.sx_Query(Filtro)
                NumRec = Apollo.ApolloAPI.sx_QueryRecCount()

                ChiaveRicerca = Chiave
                ' This mode seeks a composite key. Example: RecordKey "AB12" becomes "AB12" plus
                ' ten spaces, and Mid keeps "AB12      ". That goes after the formatted
                ' ImportKind, a separator and the year, and before a fixed suffix. Keys longer
                ' than 10 characters are cut to 10.
                If Modo = StringTable.GetString2(55262) Then
                    Chiave = Chiave & Space(10)
                    ChiaveRicerca = ImportKind.ToString(StringTable.GetString2(1580)) & StringTable.GetString2(59736) & Anno & Mid(Chiave, 1, 10) & StringTable.GetString2(118928)
                End If

                ' A seek result of 0 means no record has the key. The table is closed, a message
                ' names the key and year, and False is returned.
                If Apollo.ApolloAPI.sx_Seek(ChiaveRicerca) = 0 Then
                    Apollo.ApolloAPI.sx_Close()
                    RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(62906) & Chiave & StringTable.GetString2(480) & Anno, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Else
                    Dim RigaIniziale As Short
                    Dim CampoTipo As String
                    Dim Segno As Short = 1

                    ' The first matching record sets the window caption, ImportTag and SourceTag.
                    ' The loop below reads the same record again as its first block.
                    Progressivo = 1
                    CampoTipo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29676))
                    CampoLetto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29648))
                    Descrizione = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29926)))
                    ChiaveLetta = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616))

                    Me.Text = StringTable.GetString2(159490) & ChiaveLetta & StringTable.GetString2(159552) & CampoTipo & StringTable.GetString2(480) & Descrizione
                    ImportTag = DescrizioneTag
                    SourceTag = CampoTipo

                    ' RigaIniziale is the number of the first grid line of the current block: 1,
                    ' 16, 31 and so on.
                    RigaIniziale = 1
                    RigaGriglia = 1
                    ' Drops the 5000 rows made by ImpostaGriglia, so the row count afterwards
                    ' equals the number of lines loaded.
                    flexFatture.RowCount = 0

                    Do
                        ChiaveLetta = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                        TipoRecord = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(61138))
                        ' Segno is -1 when the record's type field differs from ImportMode. It
                        ' flips the sign of the quantity shown in column 2.
                        Segno = 1
                        If Modo <> TipoRecord Then Segno = -1

                        If Trim(ChiaveLetta) = Trim(ChiaveOrdine) And RigaIniziale < 4985 Then
                            CampoTipo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29676))
                            ' Status of the whole record. It decides below whether all 15 of its
                            ' lines start selected.
                            Dim StatoRiga As String = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(97938)))

                            ' Each record holds 15 line fields, named from entry 29806 plus
                            ' IndiceRiga formatted with entry 498.
                            For IndiceBlocco = RigaIniziale To RigaIniziale + 14
                                ' IndiceRiga runs 1 to 15 inside the record. It names the record
                                ' fields and indexes GrigliaC_Righe and GrigliaC_Valore.
                                IndiceRiga = 1 + (IndiceBlocco - RigaIniziale)
                                With flexFatture
                                    TestoRiga = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29806) & IndiceRiga.ToString(StringTable.GetString2(498)))
                                    NumeroRigaLetta = 0
                                    ' Line text is fixed-width and 1-based. The code is at 1 to 13
                                    ' and the description at 14 to 83. Further fields start at 84,
                                    ' 100, 115, 120, 121, 137, 153, 160 and 161.
                                    GrigliaC_Righe(IndiceRiga).Field1 = Trim(Mid(TestoRiga, 1, 13))
                                    GrigliaC_Righe(IndiceRiga).Field2 = Trim(Mid(TestoRiga, 14, 70))

                                    ' A line with no code is an empty slot. Its fields are
                                    ' blanked, its two flags take entry 1580, and its value and
                                    ' line number are 0.
                                    If Trim(GrigliaC_Righe(IndiceRiga).Field1) = "" Then
                                        GrigliaC_Righe(IndiceRiga).Field3 = ""
                                        GrigliaC_Righe(IndiceRiga).Field4 = ""
                                        GrigliaC_Righe(IndiceRiga).Field12 = ""
                                        GrigliaC_Righe(IndiceRiga).Field6 = ""
                                        GrigliaC_Righe(IndiceRiga).Field7 = StringTable.GetString2(1580)
                                        GrigliaC_Righe(IndiceRiga).Field8 = ""
                                        GrigliaC_Righe(IndiceRiga).Field10 = ""
                                        GrigliaC_Righe(IndiceRiga).Field9 = ""
                                        GrigliaC_Righe(IndiceRiga).Field11 = StringTable.GetString2(1580)
                                        GrigliaC_Valore(IndiceRiga) = 0
                                        NumeroRigaLetta = 0
                                    Else
                                        ' Line number and value come from separate record fields
                                        ' numbered like the line field, not from the line text.
                                        NumeroRigaLetta = Formatting.AmountFormatter.ParseRoundedInt(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29026) & IndiceRiga.ToString(StringTable.GetString2(498))))
                                        GrigliaC_Valore(IndiceRiga) = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(29994) & CStr(IndiceRiga)))
                                        GrigliaC_Righe(IndiceRiga).Field3 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Mid(TestoRiga, 84, 16))), 2)
                                        ' A nonzero number at 100 to 109 is shown as its integer
                                        ' part, with the amount at 137 to 152 formatted to 2
                                        ' places. Example: "   3.7    " shows "3". Otherwise both
                                        ' pieces are shown as raw text.
                                        If Val(Mid(TestoRiga, 100, 10)) <> 0 Then
                                            GrigliaC_Righe(IndiceRiga).Field4 = CStr(Int(Val(Mid(TestoRiga, 100, 10))))
                                            GrigliaC_Righe(IndiceRiga).Field10 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Mid(TestoRiga, 137, 16))), 2)
                                        Else
                                            GrigliaC_Righe(IndiceRiga).Field4 = Trim(Mid(TestoRiga, 100, 10))
                                            GrigliaC_Righe(IndiceRiga).Field10 = Mid(TestoRiga, 137, 16)
                                        End If
                                        ' Quantity at 161 to 167, multiplied by Segno. Example: "
                                        ' 2.5" with Segno -1 gives Val 2.5, then -2.5, then its
                                        ' text in the current culture before normalising.
                                        GrigliaC_Righe(IndiceRiga).Field12 = Formatting.AmountFormatter.NormalizeDecimalText(CStr(Val(Mid(TestoRiga, 161, 7)) * Segno))
                                        GrigliaC_Righe(IndiceRiga).Field6 = Trim(Mid(TestoRiga, 115, 5))
                                        ' Characters 120 and 160 are single-character flags. An
                                        ' exact match with entry 1580 is kept, and any other value
                                        ' becomes entry 16796.
                                        If Mid(TestoRiga, 120, 1) = StringTable.GetString2(1580) Then
                                            GrigliaC_Righe(IndiceRiga).Field7 = StringTable.GetString2(1580)
                                        Else
                                            GrigliaC_Righe(IndiceRiga).Field7 = StringTable.GetString2(16796)
                                        End If
                                        ' This amount uses SessionState.AppState.PaymentTermsDays
                                        ' decimal places, unlike the 2-place amounts around it.
                                        GrigliaC_Righe(IndiceRiga).Field8 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Mid(TestoRiga, 121, 16))), SessionState.AppState.PaymentTermsDays)
                                        GrigliaC_Righe(IndiceRiga).Field9 = Trim(Mid(TestoRiga, 153, 7))
                                        If Mid(TestoRiga, 160, 1) = StringTable.GetString2(1580) Then
                                            GrigliaC_Righe(IndiceRiga).Field11 = StringTable.GetString2(1580)
                                        Else
                                            GrigliaC_Righe(IndiceRiga).Field11 = StringTable.GetString2(16796)
                                        End If
                                    End If

                                    ' AddItem returns the new grid row. That row number is the
                                    ' index under which the raw line text is kept for the
                                    ' write-back in PreparaRighe.
                                    RigaGriglia = .AddItem("", -1)
                                    GrigliaC_TestoRiga(RigaGriglia) = TestoRiga
                                    .TextMatrix(RigaGriglia, 0) = GrigliaC_Righe(IndiceRiga).Field1
                                    .TextMatrix(RigaGriglia, 1) = GrigliaC_Righe(IndiceRiga).Field2
                                    .TextMatrix(RigaGriglia, 5) = Trim(GrigliaC_Righe(IndiceRiga).Field3)
                                    .TextMatrix(RigaGriglia, 6) = Trim(GrigliaC_Righe(IndiceRiga).Field4)
                                    .TextMatrix(RigaGriglia, 7) = Trim(GrigliaC_Righe(IndiceRiga).Field10)
                                    .TextMatrix(RigaGriglia, 2) = Trim(GrigliaC_Righe(IndiceRiga).Field12)
                                    .TextMatrix(RigaGriglia, 3) = GrigliaC_Righe(IndiceRiga).Field6
                                    .TextMatrix(RigaGriglia, 4) = Trim(GrigliaC_Righe(IndiceRiga).Field8)

                                    ' A zero value leaves column 11 empty, which PreparaRighe
                                    ' reads back through Val as 0.
                                    If GrigliaC_Valore(IndiceRiga) <> 0 Then
                                        .TextMatrix(RigaGriglia, 11) = Formatting.AmountFormatter.FormatDecimal(GrigliaC_Valore(IndiceRiga), 2)
                                    Else
                                        .TextMatrix(RigaGriglia, 11) = ""
                                    End If

                                    ' The line number goes to column 13 only when the quantity in
                                    ' column 2 is nonzero. Str puts a space before positive
                                    ' numbers, which Val ignores when PreparaRighe reads it back.
                                    If Val(.TextMatrix(RigaGriglia, 2)) <> 0 Then
                                        .TextMatrix(RigaGriglia, 13) = Str(NumeroRigaLetta)
                                    Else
                                        .TextMatrix(RigaGriglia, 13) = StringTable.GetString2(1580)
                                    End If

                                    ' Lines of a record whose status differs from entry 94598 are
                                    ' greyed, show that status in column 9 and start unselected.
                                    ' Lines of other records start selected. PreparaRighe later
                                    ' treats column 9 as the line's group.
                                    If StatoRiga <> StringTable.GetString2(94598) Then
                                        .TextMatrix(RigaGriglia, 9) = StatoRiga
                                        .CellFore(RigaGriglia, 0, RigaGriglia, .Cols - 1) = Color.FromArgb(155, 155, 155)
                                        .TextMatrix(RigaGriglia, 10) = StringTable.GetString2(1580)
                                    Else
                                        .TextMatrix(RigaGriglia, 10) = StringTable.GetString2(8578)
                                    End If

                                    ' Empty slots stay in the grid but hidden, so each record
                                    ' still takes 15 grid rows.
                                    If Trim(.TextMatrix(RigaGriglia, 0)) = "" Then .RowHidden(RigaGriglia) = True

                                    ' Reaching row 5000 stops loading with a message and calls
                                    ' sx_CloseAll. ImportData then returns False with the rows
                                    ' already added left in place.
                                    If Not RigaGriglia < 5000 Then
                                        RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(62208) & CStr(5000) & StringTable.GetString2(62292), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        GoTo Exit_ImportData
                                    End If
                                End With
                            Next
                        Else
                            ' The first record with another key ends the read, so only the run of
                            ' matching records after the seek is loaded.
                            Exit Do
                        End If

                        ' Moving past the last record ends the loop. Otherwise the next block
                        ' starts 15 lines further on.
                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                            Exit Do
                        End If
                        RigaIniziale = RigaIniziale + 15
                        NumBlocchi = NumBlocchi + 1
                    Loop

                    ' The table is closed, the current cell moves to the top left, and the grid is
                    ' shown before success is reported.
                    Apollo.ApolloAPI.sx_Close()
                    flexFatture.Row = 0
                    flexFatture.Col = 0
                    RigaGriglia = flexFatture.RowCount - 1
                    flexFatture.Visible = True
                    CaricatoOk = True
                End If
            End If
        End If

Exit_ImportData:
        ImportData = CaricatoOk
    End Function

    ''' <summary>
    ''' Checking the box marks every row selected, hidden empty slots included, and unchecks the
    ''' other box. That box's handler does nothing on uncheck, so the two handlers never bounce back
    ''' and forth. Unchecking this box leaves the marks as they are.
    ''' </summary>
    Private Sub ChkSelAll_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSelAll.CheckStateChanged
        Dim Tmp01H As Object

        If ChkSelAll.Checked Then
            With flexFatture
                For Tmp01H = 0 To (.RowCount - 1)
                    .TextMatrix(Tmp01H, 10) = StringTable.GetString2(8578)
                Next Tmp01H
            End With
            chkUnSel.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub

    'check box togli selezione
    Private Sub chkUnSel_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUnSel.CheckStateChanged
        ' Mirror of ChkSelAll. Checking writes entry 1580 into column 10 of every row and unchecks
        ' ChkSelAll; unchecking changes nothing.
        Dim Tmp01I As Object
        If chkUnSel.Checked Then
            With flexFatture
                For Tmp01I = 0 To (.RowCount - 1)
                    .TextMatrix(Tmp01I, 10) = StringTable.GetString2(1580)
                Next Tmp01I
            End With
            ChkSelAll.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Closes as a cancel with ExitCode 27, the same code Esc gives.
    ''' </summary>
    Private Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        ExitCode = 27
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the output lines for SaveSelectedRows in three passes over the grid. Each pass
    ''' appends to GrigliaC_RigheOut and pads each run to a multiple of 15 with Space(200). Pass one
    ''' copies unselected lines group by group, for groups in column 9 other than the done marker
    ''' and entry 94598. Pass two copies selected lines under the label Gruppo and lists them for
    ''' CopyRowsOut. Pass three copies lines with a code under an empty label. Each copied line's
    ''' column 9 becomes the done marker, which overwrites the status texts in the grid.
    ''' </summary>
    Private Sub PreparaRighe(ByVal Gruppo As String)
        Dim NumSelezionate As Integer
        Dim IndicePad As Integer
        Dim IndiceScan As Integer
        Dim IndiceRiga As Integer
        Dim GruppoRiga As String
        Dim GruppoCorrente As String
        Dim CodiceRiga As String
        Dim Selezione As String
        Dim Scritte As Short = 0
        ' Reset at every call, so a second save starts counting again and overwrites the arrays
        ' from index 1.
        NumRigheScritte = 0
        Dim Contatore As Short

        With flexFatture
            IndiceRiga = 0
            Do While IndiceRiga <= .RowCount - 1
                GruppoRiga = Trim(.TextMatrix(IndiceRiga, 9))
                GruppoCorrente = Trim(.TextMatrix(IndiceRiga, 9))
                CodiceRiga = Trim(.TextMatrix(IndiceRiga, 0))
                Contatore = 0
                ' A start row needs a code and a group that is neither the done marker nor entry
                ' 94598.
                If GruppoRiga <> StringTable.GetString2(159568) And GruppoRiga <> StringTable.GetString2(94598) And CodiceRiga <> "" Then
                    For IndiceScan = IndiceRiga To .RowCount - 1
                        CodiceRiga = Trim(.TextMatrix(IndiceScan, 0))
                        GruppoCorrente = Trim(.TextMatrix(IndiceScan, 9))
                        Selezione = Trim(.TextMatrix(IndiceScan, 10))
                        ' Only unselected lines of the start row's group are taken. Once copied,
                        ' their column 9 becomes the done marker, so the group test stops later
                        ' start rows from taking them again.
                        If Selezione <> StringTable.GetString2(8578) And GruppoCorrente = GruppoRiga And CodiceRiga <> "" Then
                            Contatore = Contatore + 1
                            ' Contatore counts 1 to 15 and then wraps, tracking the position
                            ' inside the current 15-line block.
                            If Contatore > 15 Then Contatore = 1
                            Scritte = Scritte + 1
                            GrigliaC_RigheOut(Scritte) = GrigliaC_TestoRiga(IndiceScan)
                            GrigliaC_Qta(Scritte) = Val(.TextMatrix(IndiceScan, 11))
                            GrigliaC_ListNumGross(Scritte) = CShort(Val(.TextMatrix(IndiceScan, 13)))
                            GrigliaC_Gruppo(Scritte) = GruppoRiga
                            .TextMatrix(IndiceScan, 9) = StringTable.GetString2(159568)
                        End If
                    Next
                    ' Padding fills out the last block. Example: 22 lines leave Contatore at 7, so
                    ' slots 8 to 15 add 8 blank lines, 30 in all. Exactly 15 or 30 lines leave it
                    ' at 15 and add none.
                    If Contatore <> 15 And Contatore <> 0 Then
                        Contatore = Contatore + 1
                        For IndicePad = Contatore To 15
                            Scritte = Scritte + 1
                            GrigliaC_RigheOut(Scritte) = Space(200)
                            GrigliaC_Qta(Scritte) = 0
                            GrigliaC_ListNumGross(Scritte) = 0
                            GrigliaC_Gruppo(Scritte) = GruppoRiga
                        Next
                    End If
                End If
                IndiceRiga = IndiceRiga + 1
            Loop

            IndiceRiga = 0
            NumSelezionate = 0
            NumContatoriSel = 0
            Do While IndiceRiga <= .RowCount - 1
                GruppoRiga = Trim(.TextMatrix(IndiceRiga, 9))
                GruppoCorrente = Trim(.TextMatrix(IndiceRiga, 9))
                CodiceRiga = Trim(.TextMatrix(IndiceRiga, 0))
                Contatore = 0
                ' Second pass. Here a start row needs only a code and a group other than the done
                ' marker, so rows with status entry 94598 can start a scan too.
                If GruppoRiga <> StringTable.GetString2(159568) And CodiceRiga <> "" Then
                    For IndiceScan = IndiceRiga To .RowCount - 1
                        CodiceRiga = Trim(.TextMatrix(IndiceScan, 0))
                        GruppoCorrente = Trim(.TextMatrix(IndiceScan, 9))
                        Selezione = Trim(.TextMatrix(IndiceScan, 10))
                        ' Selected lines are taken whatever their group, under the label Gruppo.
                        ' They are also listed compactly from index 1 for CopyRowsOut.
                        If Selezione = StringTable.GetString2(8578) And CodiceRiga <> "" Then
                            Contatore = Contatore + 1
                            If Contatore > 15 Then Contatore = 1
                            Scritte = Scritte + 1
                            GrigliaC_RigheOut(Scritte) = GrigliaC_TestoRiga(IndiceScan)
                            GrigliaC_Gruppo(Scritte) = Gruppo
                            NumSelezionate = NumSelezionate + 1
                            GrigliaC_RigaFattura(NumSelezionate) = GrigliaC_TestoRiga(IndiceScan)
                            ' The compact list's quantity and number use NumSelezionate as index,
                            ' in the same arrays the first pass filled by output position.
                            GrigliaC_Qta(NumSelezionate) = Val(.TextMatrix(IndiceScan, 11))
                            GrigliaC_ListNumGross(NumSelezionate) = CShort(Val(.TextMatrix(IndiceScan, 13)))
                            .TextMatrix(IndiceScan, 9) = StringTable.GetString2(159568)
                        End If
                    Next
                    If Contatore <> 15 And Contatore <> 0 Then
                        Contatore = Contatore + 1
                        For IndicePad = Contatore To 15
                            Scritte = Scritte + 1
                            GrigliaC_RigheOut(Scritte) = Space(200)
                            GrigliaC_Gruppo(Scritte) = Gruppo
                        Next
                    End If
                End If
                IndiceRiga = IndiceRiga + 1
            Loop
            NumContatoriSel = CShort(NumSelezionate)

            ' Third pass. It starts at row 1, and from each start row down it copies every line
            ' that has a code, under an empty label. SaveSelectedRows stores an empty label as
            ' entry 94598.
            IndiceRiga = 1
            Do While IndiceRiga <= .RowCount - 1
                GruppoRiga = Trim(.TextMatrix(IndiceRiga, 9))
                GruppoCorrente = Trim(.TextMatrix(IndiceRiga, 9))
                CodiceRiga = Trim(.TextMatrix(IndiceRiga, 0))
                Contatore = 0
                If GruppoRiga <> StringTable.GetString2(159568) And CodiceRiga <> "" Then
                    For IndiceScan = IndiceRiga To .RowCount - 1
                        CodiceRiga = Trim(.TextMatrix(IndiceScan, 0))
                        GruppoCorrente = Trim(.TextMatrix(IndiceScan, 9))
                        Selezione = Trim(.TextMatrix(IndiceScan, 10))
                        If CodiceRiga <> "" Then
                            Contatore = Contatore + 1
                            If Contatore > 15 Then Contatore = 1
                            Scritte = Scritte + 1
                            GrigliaC_RigheOut(Scritte) = GrigliaC_TestoRiga(IndiceScan)
                            GrigliaC_Qta(Scritte) = Val(.TextMatrix(IndiceScan, 11))
                            GrigliaC_ListNumGross(Scritte) = CShort(Val(.TextMatrix(IndiceScan, 13)))
                            GrigliaC_Gruppo(Scritte) = ""
                            .TextMatrix(IndiceScan, 9) = StringTable.GetString2(159568)
                        End If
                    Next
                    If Contatore <> 15 And Contatore <> 0 Then
                        Contatore = Contatore + 1
                        For IndicePad = Contatore To 15
                            Scritte = Scritte + 1
                            GrigliaC_RigheOut(Scritte) = Space(200)
                            GrigliaC_Gruppo(Scritte) = ""
                        Next
                    End If
                End If
                IndiceRiga = IndiceRiga + 1
            Loop
        End With
        ' Total lines written. SaveSelectedRows uses it to count blocks and also stores it in
        ' every record.
        NumRigheScritte = Scritte
    End Sub

    ''' <summary>
    ''' Replaces the stored invoice under RecordKey with the lines PreparaRighe arranges, and
    ''' returns True only when every block was written. It opens the same table as ImportData,
    ''' passing entry 70 where ImportData passes an empty string, and seeks the same key. It then
    ''' deletes the matching run of records, packs the table and appends one record per 15 output
    ''' lines.
    ''' </summary>
    Public Function SaveSelectedRows(ByVal Gruppo As String) As Boolean
        Dim NomeFileArchivio As String
        Dim Salvato As Boolean = False
        Dim NomeCampo As String
        Dim IndiceCampo As Integer
        Dim IndiceRiga As Integer
        Dim Inizio As Integer
        Dim ChiaveRicerca As String
        Dim NumRec As Integer
        Dim Conta As Integer
        Dim CondizioneChiave As String
        Dim FileAperto As Integer
        Dim ChiaveOrdine As String
        Dim Anno As String = YearCode
        Dim Chiave As String = RecordKey
        Dim Modo As String = ImportMode

        If Modo <> StringTable.GetString2(54278) Then
            ' Runs before any file is checked, so column 9 of the grid is overwritten even when
            ' the save then stops on a missing file.
            PreparaRighe(Gruppo)

            ChiaveOrdine = Chiave

            ' Table selection repeats ImportData branch for branch, so the save reaches the same
            ' table the lines were read from.
            If Modo = StringTable.GetString2(54286) Then
                If Anno = SessionState.AppState.ClientNote Then
                    Select Case ImportKind
                        Case 1
                            Data.BatchRunner.OpenReportExtraColumnADTable(StringTable.GetString2(70), True)
                        Case 2
                            Data.BatchRunner.AcquireOrderLock(StringTable.GetString2(70))
                        Case 3
                            Data.BatchRunner.OpenReportExtraColumnAPTable(StringTable.GetString2(70), True)
                        Case 4
                            Data.BatchRunner.RunScanSequence(StringTable.GetString2(70), True)
                    End Select
                Else
                    Select Case ImportKind
                        Case 1
                            NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonAllText & Anno & StringTable.GetString2(90252)
                        Case 2
                            NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonChartText & Anno & StringTable.GetString2(90252)
                        Case 3
                            NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonYesterdayText & Anno & StringTable.GetString2(90252)
                        Case 4
                            NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonArchiveText & Anno & StringTable.GetString2(90252)
                    End Select
                    ' A missing archive calls sx_CloseAll and returns False before anything is
                    ' deleted.
                    If Dir(NomeFileArchivio) = "" Then
                        RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & NomeFileArchivio & StringTable.GetString2(90300) & Anno, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        Apollo.ApolloAPI.sx_CloseAll()
                        GoTo Exit_SaveSelectedRows
                    End If
                    FileAperto = Data.BatchRunner.TryOpenUniqueFile(NomeFileArchivio, StringTable.GetString2(70), StringTable.GetString2(396))
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                End If
            End If

            If Modo = StringTable.GetString2(50548) Then
                If Anno = SessionState.AppState.ClientNote Then
                    Select Case ImportKind
                        Case 1
                            Data.BatchRunner.RunOrderFive(StringTable.GetString2(70), True)
                        Case 2
                            Data.BatchRunner.OpenReportExtraColumnBBTable(StringTable.GetString2(70), True)
                        Case 3
                            Data.BatchRunner.OpenReportExtraColumnBFTable(StringTable.GetString2(70), True)
                        Case 4
                            Data.BatchRunner.OpenReportExtraColumnBGTable(StringTable.GetString2(70), True)
                    End Select
                Else
                    Select Case ImportKind
                        Case 1
                            NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonLinkText & Anno & StringTable.GetString2(90252)
                        Case 2
                            NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonSplitText & Anno & StringTable.GetString2(90252)
                        Case 3
                            NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonUnlinkText & Anno & StringTable.GetString2(90252)
                        Case 4
                            NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonMergeText & Anno & StringTable.GetString2(90252)
                    End Select
                    If Dir(NomeFileArchivio) = "" Then
                        RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & NomeFileArchivio & StringTable.GetString2(90300) & Anno, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        Apollo.ApolloAPI.sx_CloseAll()
                        GoTo Exit_SaveSelectedRows
                    End If
                    FileAperto = Data.BatchRunner.TryOpenUniqueFile(NomeFileArchivio, StringTable.GetString2(70), StringTable.GetString2(396))
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                End If
            End If

            If Modo = StringTable.GetString2(50566) Then
                If Anno = SessionState.AppState.ClientNote Then
                    Select Case ImportKind
                        Case 1
                            Data.BatchRunner.RunTertiaryScanWithRetry(StringTable.GetString2(70), True)
                        Case 2
                            Data.BatchRunner.RunQuaternaryScanWithRetry(StringTable.GetString2(70), True)
                        Case 3
                            Data.BatchRunner.RunQuinaryScanWithRetry(StringTable.GetString2(70), True)
                        Case 4
                            Data.BatchRunner.RunSenaryScanWithRetry(StringTable.GetString2(70), True)
                    End Select
                Else
                    Select Case ImportKind
                        Case 1
                            NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonReturnText & Anno & StringTable.GetString2(90252)
                        Case 2
                            NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonBookText & Anno & StringTable.GetString2(90252)
                        Case 3
                            NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonShipText & Anno & StringTable.GetString2(90252)
                        Case 4
                            NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonRestoreText & Anno & StringTable.GetString2(90252)
                    End Select
                    If Dir(NomeFileArchivio) = "" Then
                        RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & NomeFileArchivio & StringTable.GetString2(90300) & Anno, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        Apollo.ApolloAPI.sx_CloseAll()
                        GoTo Exit_SaveSelectedRows
                    End If
                    FileAperto = Data.BatchRunner.TryOpenUniqueFile(NomeFileArchivio, StringTable.GetString2(70), StringTable.GetString2(396))
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                End If
            End If

            If Modo = StringTable.GetString2(55262) Then
                If Anno = SessionState.AppState.ClientNote Then
                    Data.BatchRunner.OpenReportExtraColumnALTable(StringTable.GetString2(70), True)
                Else
                    NomeFileArchivio = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonInvoiceText & Anno & StringTable.GetString2(90252)
                    If Dir(NomeFileArchivio) = "" Then
                        RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & NomeFileArchivio & StringTable.GetString2(90300) & Anno, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        Apollo.ApolloAPI.sx_CloseAll()
                        GoTo Exit_SaveSelectedRows
                    End If
                    FileAperto = Data.BatchRunner.TryOpenUniqueFile(NomeFileArchivio, StringTable.GetString2(70), StringTable.GetString2(396))
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                End If
            End If

            CondizioneChiave = StringTable.GetString2(1978) & Anno & StringTable.GetString2(1978)
            Dim Filtro As String = StringTable.GetString2(91022) & CondizioneChiave
            Apollo.ApolloAPI.sx_SetFilter(Filtro)
            Conta = Apollo.ApolloAPI.sx_Query(Filtro)
            NumRec = Apollo.ApolloAPI.sx_QueryRecCount()

            ' The seek key is built exactly as in ImportData, so the deletion starts at the first
            ' record that was loaded.
            ChiaveRicerca = Chiave
            If Modo = StringTable.GetString2(55262) Then
                Chiave = Chiave & Space(10)
                ChiaveRicerca = ImportKind.ToString(StringTable.GetString2(1580)) & StringTable.GetString2(59736) & Anno & Mid(Chiave, 1, 10) & StringTable.GetString2(118928)
            End If

            ' Key not found: nothing is deleted or appended, and False is returned.
            If Apollo.ApolloAPI.sx_Seek(ChiaveRicerca) = 0 Then
                Apollo.ApolloAPI.sx_Close()
                RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(62906) & Chiave & StringTable.GetString2(480) & Anno, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Else
                ' Key of the first match. The delete loop compares raw keys against it, not
                ' trimmed ones as the load loop does.
                Dim ChiavePrima As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                Dim ChiaveCorrente As String
                ' Called with entry 61422 after the seek and before the deletions. The append loop
                ' calls it again with entry 61434.
                DatabaseAccess.LedgerDatabase.TransferRecord(StringTable.GetString2(61422))

                ' Every consecutive record sharing the key of the first match is deleted,
                ' so the stored invoice is replaced as a whole by the blocks appended below rather
                ' than merged with them. The loop stops at the first different key, or at
                ' end of file.
                Do While Apollo.ApolloAPI.sx_Eof() = 0
                    ChiaveCorrente = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                    If ChiavePrima <> ChiaveCorrente Then
                        Exit Do
                    End If
                    Apollo.ApolloAPI.sx_Delete()
                    Apollo.ApolloAPI.sx_Skip(1)
                Loop
                ' Pack runs after all deletions and before any append.
                Apollo.ApolloAPI.sx_Pack()

                ' One record per 15 output lines. Example: NumRigheScritte 30 gives Inizio 0 and
                ' 15 for blocks 1 and 2. Block 3 has Inizio 30, not below 30, so the loop ends.
                ' With 0 lines nothing is appended, and the invoice is left deleted.
                Dim GruppoBlocco As String
                Dim NumBlocco As Short = 0
                Do
                    NumBlocco = NumBlocco + 1
                    Inizio = NumBlocco * 15 - 15
                    If Not Inizio < NumRigheScritte Then
                        Exit Do
                    End If
                    ' A block's group is the label of its first line. An empty label, which comes
                    ' from the third pass, is stored as entry 94598.
                    GruppoBlocco = GrigliaC_Gruppo(Inizio + 1)
                    If GruppoBlocco = "" Then GruppoBlocco = StringTable.GetString2(94598)

                    Apollo.ApolloAPI.sx_AppendBlank()
                    DatabaseAccess.LedgerDatabase.TransferRecord(StringTable.GetString2(61434))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(GruppoBlocco))
                    ' The block number is padded to 2 places, and every record of the invoice
                    ' carries the same total line count.
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(29632), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatPaddedValue(CStr(NumBlocco), 2)))
                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(29818), NumRigheScritte)

                    IndiceRiga = Inizio
                    ' All 15 line fields are written, padding included, taking output lines
                    ' Inizio+1 to Inizio+15 in order.
                    For IndiceCampo = 1 To 15
                        IndiceRiga = IndiceRiga + 1
                        NomeCampo = StringTable.GetString2(29806) & IndiceCampo.ToString(StringTable.GetString2(498))
                        Apollo.ApolloAPI.sx_Replace(NomeCampo, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(GrigliaC_RigheOut(IndiceRiga)))
                    Next
                    ' Each appended record is committed before the next block starts.
                    Apollo.ApolloAPI.sx_Commit()
                Loop

                Apollo.ApolloAPI.sx_CloseAll()
                ' Reached only after the last block. sx_CloseAll runs first, and the method then
                ' returns True.
                Salvato = True
            End If
        End If

Exit_SaveSelectedRows:
        SaveSelectedRows = Salvato
    End Function

    ''' <summary>
    ''' ExitCode starts at 27, so any close other than a successful import reports a cancel.
    ''' </summary>
    Private Sub frmLoadFattABB_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ExitCode = 27
    End Sub

End Class
End Namespace
