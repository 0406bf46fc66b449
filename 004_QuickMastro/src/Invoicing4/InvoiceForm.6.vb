' Loads a stored document into the invoice form. It checks the archive code, opens that archive's
' file and reads descriptive fields from a record picked by ModeIndex and the origin type. It then
' opens the table for that origin and archive, seeks the document number and walks the consecutive
' records that carry the same key. Each record refills the header controls, appends notes, copies
' up to sixteen fixed-position item lines into the first free rows of flexFatture, and reloads
' totals, flags and four installment slots. After the loop it reloads the payment description and
' recalculates lookups, totals and installments. The ApolloAPI reads, seeks and skips take no
' table argument, so each relies on the open, sx_Go or order call made just before it.
Imports System.IO
Imports Apollo
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports Data
Imports Formatting

Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form
#Region "Other"

    ''' <summary>
    ''' numDocumento becomes the seek key, tipoOrigine picks one of four origin branches and their
    ''' offsets, and codiceArchivio picks both the files to open and the filter. opzione is not read
    ''' in this method. Every early Exit Sub is preceded by a message box, and the later ones also
    ''' close all open tables before leaving.
    ''' </summary>
    Private Sub LoadInvoice2(numDocumento As Integer, tipoOrigine As String, Optional ByVal opzione As String = "S", Optional ByVal codiceArchivio As String = "")


        Dim b As Integer
        Dim I As Integer
        Dim Cont As Integer

        Dim Riga As Integer
        Dim RigaFinale As Integer

        Dim segno As Integer
        Dim RigaTotali As Integer
        Dim NumeroRata As Integer
        Dim ImportoRata As Decimal
        Dim DestizzoneScadenza0 As String
        Dim DestizzoneScadenza1 As String
        Dim CodiceTrattenuta0 As String
        Dim CodiceTrattenuta1 As String
        Dim CodiceRivalsa As String

        Dim CampoScadenza As String

        Dim Chiave As String = ""
        Dim key0 As String
        Dim ChiaveIniziale As String
        Dim CodiceLetto As Integer = 0
        Dim FiltroRicerca As String = ""

        Dim SubSQL As Integer
        Dim filtro0 As String
        Dim SubTabella As Integer
        Dim strTipoDoc As String
        Dim AppoRiga0 As Integer
        Dim NumeroConto As Integer
        Dim ContoBancario As String
        Dim ChiaveLetta As String
        Dim riga0 As Integer
        Dim FirstPass As Boolean
        Dim IndiceRiga As Integer
        Dim Appo As String
        Dim SconDoc As String
        Dim CodiceScadenza As String = ""

        ' StoreID stays 0 unless tipoOrigine matches one of the three branches below, and that
        ' value is what the repositioning sx_Go call receives.
        Dim StoreID As Integer = 0
        Dim SchedaDocumento As String

        ' Val turns an empty or non-numeric code into 0, so "" or "abc" stop here, while "0012"
        ' gives 12 and goes on.
        If Val(codiceArchivio) = 0 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(59630), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If


        ' The path is the client code, region, spacer and document folder joined with the archive
        ' code. The same prefix pattern, with a different middle segment, is used below for the
        ' per-mode files.
        SchedaDocumento = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.DocumentFolder & codiceArchivio

        If Not File.Exists(SchedaDocumento & StringTable.GetString2(90252)) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(90896) & SchedaDocumento, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
            Exit Sub
        Else
            ' The handle from opening the archive file is kept in BatchRunner.ScanOffsetTertiary
            ' rather than in a local.
            BatchRunner.ScanOffsetTertiary = BatchRunner.TryOpenUniqueFile(SchedaDocumento, "", StringTable.GetString2(396))
        End If

        Appo = ""

        ' da id canfaprec (preventivi)
        If tipoOrigine = StringTable.GetString2(54278) Then
            ' For this origin the record number equals ModeIndex, so the four modes map to records
            ' 1 to 4.
            StoreID = ModeIndex
            Call ApolloAPI.sx_Go(CInt(Val(StoreID)))
            _carrierDescription = ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim
            Appo = ApolloAPI.sx_GetString(StringTable.GetString2(77974)).Trim
        End If

        ' DA TTRAN
        If tipoOrigine = StringTable.GetString2(54286) Then
            ' Two records are read for this origin: ModeIndex for Appo, then ModeIndex + 4 for the
            ' payment description. With ModeIndex = 2 this means record 2 and then record 6.
            StoreID = ModeIndex
            Call ApolloAPI.sx_Go(CInt(Val(StoreID)))
            Appo = ApolloAPI.sx_GetString(StringTable.GetString2(77052)).Trim
            StoreID = ModeIndex + 4
            Call ApolloAPI.sx_Go(CInt(Val(StoreID)))
            _paymentDescription = ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim
        End If


        ' righe ricevute da cartacq e trecu
        If tipoOrigine = StringTable.GetString2(50548) Or tipoOrigine = StringTable.GetString2(50566) Then
            ' The +8 offset moves these two origins to records 9 to 12 when ModeIndex is 1 to 4.
            StoreID = ModeIndex + 8
            Call ApolloAPI.sx_Go(CInt(Val(StoreID)))
            _companyCode = ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim
            Appo = ApolloAPI.sx_GetString(StringTable.GetString2(77052)).Trim
        End If


        ' This repositions to the last StoreID set above and reads the same field again.
        ' _clientVatText therefore gets the value just stored in _carrierDescription,
        ' _paymentDescription or _companyCode, depending on the origin. The table is closed right
        ' after.
        Call ApolloAPI.sx_Go(CInt(Val(StoreID)))
        ' se ricevuta su codice fiscale, l'abilita per stamparlo e stamparlo qualora non ci sia la p.i.
        _clientVatText = ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim
        Call ApolloAPI.sx_Close()

        ' For this origin the read value is replaced by a fixed string, and the same string goes
        ' into _agentDescription.
        If tipoOrigine = StringTable.GetString2(50566) Then
            _clientVatText = StringTable.GetString2(90996)
            _agentDescription = StringTable.GetString2(90996)
        End If

        ' visulizza il cognome
        If Appo <> "" Then
            Appo = StringTable.GetString2(666) & Trim(Appo)
        End If

        ' per blocco file cancellazione dati doc precedente
        ChiaveIniziale = numDocumento.ToString(StringTable.GetString2(894))

        ' key0 holds the formatted document number so each record's key field can be compared
        ' against it inside the loop, while ChiaveIniziale feeds sx_Seek.
        key0 = ChiaveIniziale

        ' se provenzione e preventivi (canfaprec)
        If tipoOrigine = StringTable.GetString2(54278) Then
            ' When the archive is AppState.ClientNote, a fixed table is opened per ModeIndex
            ' through BatchRunner and no order is set here. Any other archive gets a file path
            ' built from a mode-specific segment, and that file must exist.
            Select Case codiceArchivio
                Case = AppState.ClientNote

                    Select Case ModeIndex
                        Case 1
                            Call BatchRunner.OpenReportExtraColumnAETable("", True)
                        Case 2
                            Call BatchRunner.OpenReportExtraColumnAATable("", True)
                        Case 3
                            Call BatchRunner.OpenReportExtraColumnASTable("", True)
                        Case 4
                            Call BatchRunner.OpenReportExtraColumnATTable("", True)
                    End Select
                Case Else
                    Select Case ModeIndex
                        Case 1
                            Chiave = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonIgnoreText & codiceArchivio & StringTable.GetString2(90252)
                        Case 2
                            Chiave = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonGridText & codiceArchivio & StringTable.GetString2(90252)
                        Case 3
                            Chiave = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonTodayText & codiceArchivio & StringTable.GetString2(90252)
                        Case 4
                            Chiave = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonWeekText & codiceArchivio & StringTable.GetString2(90252)
                    End Select

                    ' If ModeIndex is not 1 to 4, Chiave is still empty, File.Exists returns False
                    ' and the load is abandoned with this message.
                    If Not File.Exists(Chiave) Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & Chiave & StringTable.GetString2(90300) & codiceArchivio, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
                        Call ApolloAPI.sx_CloseAll()
                        _txtNumFT.Focus()
                        Exit Sub
                    Else
                        ' The order tag is set after the open so the later sx_Seek on
                        ' ChiaveIniziale searches by that index.
                        CodiceLetto = BatchRunner.TryOpenUniqueFile(Chiave, "", StringTable.GetString2(396))
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                    End If
            End Select

        End If

        ' This origin follows the same pattern as the block above, but with different BatchRunner
        ' openers and path segments. The inline comment lists the ModeIndex meanings.
        If tipoOrigine = StringTable.GetString2(54286) Then
            Select Case codiceArchivio
                Case = AppState.ClientNote
                    ' 4=DDT-- 3=FT IMMEDIATA -- 2=NC -- 1=PREVENTIVO
                    Select Case ModeIndex
                        Case 1
                            Call BatchRunner.OpenReportExtraColumnADTable("", True)
                        Case 2
                            Call BatchRunner.AcquireOrderLock("")
                        Case 3
                            Call BatchRunner.OpenReportExtraColumnAPTable("", True)
                        Case 4
                            Call BatchRunner.RunScanSequence("", True)
                    End Select
                Case Else
                    Select Case ModeIndex
                        Case 1
                            Chiave = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonAllText & codiceArchivio & StringTable.GetString2(90252)
                        Case 2
                            Chiave = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonChartText & codiceArchivio & StringTable.GetString2(90252)
                        Case 3
                            Chiave = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonYesterdayText & codiceArchivio & StringTable.GetString2(90252)
                        Case 4
                            Chiave = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonMonthText & codiceArchivio & StringTable.GetString2(90252)
                    End Select

                    If Not File.Exists(Chiave) Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & Chiave & StringTable.GetString2(90300) & codiceArchivio, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
                        Call ApolloAPI.sx_CloseAll()
                        _txtNumFT.Focus()
                        Exit Sub
                    Else
                        CodiceLetto = BatchRunner.TryOpenUniqueFile(Chiave, "", StringTable.GetString2(396))
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                    End If
            End Select

        End If
        ' FINE C=PN

        If tipoOrigine = StringTable.GetString2(50548) Then
            ' 4=DDT-- 3=FT IMMEDIATA -- 2=NC -- 1=PREVENTIVO
            Select Case codiceArchivio
                ' Same ClientNote / per-archive split for this origin. Only the block whose code
                ' equals tipoOrigine opens a table.
                Case = AppState.ClientNote
                    Select Case ModeIndex
                        Case 1
                            Call BatchRunner.RunOrderFive("", True)
                        Case 2
                            Call BatchRunner.OpenReportExtraColumnBBTable("", True)
                        Case 3
                            Call BatchRunner.OpenReportExtraColumnBFTable("", True)
                        Case 4
                            Call BatchRunner.OpenReportExtraColumnBGTable("", True)
                    End Select
                Case Else
                    Select Case ModeIndex
                        Case 1
                            Chiave = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonLinkText & codiceArchivio & StringTable.GetString2(90252)
                        Case 2
                            Chiave = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonSplitText & codiceArchivio & StringTable.GetString2(90252)
                        Case 3
                            Chiave = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonUnlinkText & codiceArchivio & StringTable.GetString2(90252)
                        Case 4
                            Chiave = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonCloseText & codiceArchivio & StringTable.GetString2(90252)
                    End Select

                    If Not File.Exists(Chiave) Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & Chiave & StringTable.GetString2(90300) & codiceArchivio, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
                        Call ApolloAPI.sx_CloseAll()
                        _txtNumFT.Focus()
                        Exit Sub
                    Else
                        CodiceLetto = BatchRunner.TryOpenUniqueFile(Chiave, "", StringTable.GetString2(396))
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                    End If

            End Select
        End If

        ' The last origin branch. Its path-building, existence check and open-and-order steps
        ' match the other three blocks.
        If tipoOrigine = StringTable.GetString2(50566) Then
            Select Case codiceArchivio
                Case = AppState.ClientNote
                    ' 4=DDT-- 3=FT IMMEDIATA -- 2=NC -- 1=PREVENTIVO
                    Select Case ModeIndex
                        Case 1
                            Call BatchRunner.RunTertiaryScanWithRetry("", True)
                        Case 2
                            Call BatchRunner.RunQuaternaryScanWithRetry("", True)
                        Case 3
                            Call BatchRunner.RunQuinaryScanWithRetry("", True)
                        Case 4
                            Call BatchRunner.RunSenaryScanWithRetry("", True)
                    End Select
                Case Else
                    Select Case ModeIndex
                        Case 1
                            Chiave = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonReturnText & codiceArchivio & StringTable.GetString2(90252)
                        Case 2
                            Chiave = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonBookText & codiceArchivio & StringTable.GetString2(90252)
                        Case 3
                            Chiave = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonShipText & codiceArchivio & StringTable.GetString2(90252)
                        Case 4
                            Chiave = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonRestoreText & codiceArchivio & StringTable.GetString2(90252)
                    End Select

                    If Not File.Exists(Chiave) Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & Chiave & StringTable.GetString2(90300) & codiceArchivio, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
                        Call ApolloAPI.sx_CloseAll()
                        _txtNumFT.Focus()
                        Exit Sub
                    Else
                        CodiceLetto = BatchRunner.TryOpenUniqueFile(Chiave, "", StringTable.GetString2(396))
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                    End If
            End Select
        End If
        ' FINE C=ORDINE CLIENTE


        If AppState.UnitOfMeasure <> StringTable.GetString2(360) Then
            ' The archive code is wrapped between two copies of the same delimiter string and
            ' prefixed to form a filter expression. It is applied both as a filter and as a query,
            ' but only when UnitOfMeasure differs from the compared string.
            FiltroRicerca = StringTable.GetString2(1978) & codiceArchivio & StringTable.GetString2(1978)

            filtro0 = StringTable.GetString2(91022) & FiltroRicerca
            ApolloAPI.sx_SetFilter(filtro0)
            SubSQL = ApolloAPI.sx_Query(filtro0)
            SubTabella = ApolloAPI.sx_QueryRecCount()
        End If


        ' A seek result of 0 means the document number was not found. Only the current table is
        ' closed here, not all of them.
        If ApolloAPI.sx_Seek(ChiaveIniziale) = 0 Then
            Call ApolloAPI.sx_Close()
            MsgBoxOverrides.MsgBox(StringTable.GetString2(62906) & ChiaveIniziale & StringTable.GetString2(480) & codiceArchivio, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
            _txtNumFT.Focus()
            Exit Sub
        End If


        ' AppoRiga0 starts at 1 and grows by 15 per record. FirstPass limits the bank-account
        ' selection to the first matching record, and segno is reset for every record.
        AppoRiga0 = 1
        FirstPass = True
        segno = 1
        RigaTotali = 1
        ' The loop runs over consecutive records from the seek position. It ends when a record's
        ' key differs, when AppoRiga0 reaches 1465, or at end of file.
        Do While True
            ChiaveLetta = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(29616)))
            segno = 1


            strTipoDoc = ApolloAPI.sx_GetString(StringTable.GetString2(61138))
            ' A record whose document type differs from tipoOrigine gets segno = -1. This negates
            ' the column-2 value parsed from position 161 of each item line.
            If (tipoOrigine <> strTipoDoc) Then
                segno = -1
            End If

            ' se provenzione e ft imm o ft diff
            CodiceScadenza = ""
            If tipoOrigine = StringTable.GetString2(50548) Or tipoOrigine = StringTable.GetString2(50566) Then
                CodiceScadenza = ApolloAPI.sx_GetString(StringTable.GetString2(91072)).Trim
            End If

            ' carica i dati anagrafici
            If ChiaveLetta = key0 And AppoRiga0 < 1465 Then
                txtCliente.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29648)).Trim
                mskDeskConto.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29926)).Trim
                mskDeskContoExtra.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91086)).Trim
                _txtIndirizzo_0.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91106)).Trim
                _txtIndirizzo_1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91130)).Trim
                _txtIndirizzo_2.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91154)).Trim

                txtDestina0.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91178)).Trim
                txtDestina1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91198)).Trim

                txtIndirizzoDesti0.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91218)).Trim
                txtIndirizzoDesti1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91240)).Trim
                txtIndirizzoDesti2.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91262)).Trim

                If tipoOrigine = StringTable.GetString2(54286) Or tipoOrigine = StringTable.GetString2(54278) Then
                    txtID_Desti.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91284)).Trim
                End If

                cmbPagamento.Text = ApolloAPI.sx_GetString(StringTable.GetString2(90406)).Trim
                txtCodPagamento.Text = ApolloAPI.sx_GetString(StringTable.GetString2(90428)).Trim
                cmbVettore.Text = ApolloAPI.sx_GetString(StringTable.GetString2(85936)).Trim
                SconDoc = ApolloAPI.sx_GetString(StringTable.GetString2(29676))


                ' This second assignment replaces the trimmed value set above with the untrimmed
                ' field content.
                cmbPagamento.Text = ApolloAPI.sx_GetString(StringTable.GetString2(90406))

                ' Notes are appended to whatever the boxes already hold, joined by a separator
                ' string and trimmed. With several matching records, each record's note is
                ' appended in turn.
                If IsDeleteMode = False Then
                    ' note testata
                    txtNOTE1.Text = Trim(txtNOTE1.Text & StringTable.GetString2(480) & Trim(ApolloAPI.sx_GetString(StringTable.GetString2(29694))))
                    txtNOTE2.Text = Trim(txtNOTE2.Text & StringTable.GetString2(480) & Trim(ApolloAPI.sx_GetString(StringTable.GetString2(91306))))
                    txtNOTE3.Text = Trim(txtNOTE3.Text & StringTable.GetString2(480) & Trim(ApolloAPI.sx_GetString(StringTable.GetString2(91320))))
                    txtCodFiscale.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29946)).Trim
                    txtPIVA.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29970)).Trim
                End If

                If FirstPass Then
                    ContoBancario = ApolloAPI.sx_GetString(StringTable.GetString2(91334)).Trim
                    If ContoBancario <> "" Then
                        ' Example: field "3" selects index 2 if the combo has at least 3 items. A
                        ' value of "0" or non-numeric text becomes 1 and selects index 0. An empty
                        ' field leaves the selection untouched.
                        NumeroConto = CInt(Val(ApolloAPI.sx_GetString(StringTable.GetString2(91334)).Trim))
                        If NumeroConto = 0 Then NumeroConto = 1
                        If cmbContoBancarioPG.Items.Count > NumeroConto - 1 Then
                            cmbContoBancarioPG.SelectedIndex = NumeroConto - 1
                        End If
                    End If
                End If
                ' FINE CARICAMENTO PRIMI DATI

                ' PRIMO PASSAGGIO CARICAMENTO DATI FATTURE
                Riga = 1481


                ' attribuisce alla variabile Riga il numero della riga libera in flex, se ci sono righe vuote
                With flexFatture
                    ' Riga starts at 1481 so that, when no row has an empty first column, it stays
                    ' above the 1480 limit and the next check aborts. Example: rows 0-3 filled and
                    ' row 4 empty gives Riga = 4.
                    For I = 0 To .RowCount - 1
                        If Trim(.TextMatrix(I, 0)) = "" Then
                            Riga = I
                            RigaTotali = Riga
                            Exit For
                        End If
                    Next I
                End With


                ' Before this, the header of the current record has already been loaded into the
                ' controls. Grid rows are only checked for space after that.
                If Riga >= 1480 Then
                    Call MsgBoxOverrides.MsgBox(StringTable.GetString2(62208) & 1480.ToString & StringTable.GetString2(91358), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, StringTable.GetString2(1720))
                    ApolloAPI.sx_CloseAll()

                    Exit Sub
                End If

                ' FirstPass is cleared only after the grid-space check, so the bank-account
                ' selection runs for the first record that gets this far.
                If FirstPass Then FirstPass = False

                ' pesca gli articoli

                For riga0 = AppoRiga0 To AppoRiga0 + 15
                    ' riga0 runs from AppoRiga0 to AppoRiga0 + 15, which gives IndiceRiga = 1 to
                    ' 16 for every record. _invoiceRows, _amounts and _quantities slots 1 to 16
                    ' are therefore overwritten by each record.
                    IndiceRiga = 1 + (riga0 - AppoRiga0)
                    With flexFatture

                        ' Each item line is one fixed-width string read from a field named by a
                        ' prefix plus IndiceRiga in the given format. The Mid positions below
                        ' slice it into columns.
                        Appo = ApolloAPI.sx_GetString(StringTable.GetString2(29806) & IndiceRiga.ToString(StringTable.GetString2(498)))

                        ' Positions 1-13 are the item code and 14-83 the description. An empty
                        ' code marks an unused slot.
                        _invoiceRows(IndiceRiga).Field1 = Trim(Mid(Appo, 1, 13))

                        _invoiceRows(IndiceRiga).Field2 = Trim(Mid(Appo, 14, 70))
                        ' Unused slots are blanked, with both flag fields set to the 1580 string
                        ' and the amount and quantity set to 0. Nothing is written to the grid and
                        ' Riga does not advance, so empty slots leave no gap.
                        If Trim(_invoiceRows(IndiceRiga).Field1) = "" Then
                            _invoiceRows(IndiceRiga).Field3 = ""
                            _invoiceRows(IndiceRiga).Field4 = ""
                            _invoiceRows(IndiceRiga).Field12 = ""
                            _invoiceRows(IndiceRiga).Field6 = ""
                            _invoiceRows(IndiceRiga).Field7 = StringTable.GetString2(1580)
                            _invoiceRows(IndiceRiga).Field8 = ""
                            _invoiceRows(IndiceRiga).Field10 = ""
                            _invoiceRows(IndiceRiga).Field9 = ""
                            _invoiceRows(IndiceRiga).Field11 = StringTable.GetString2(1580)
                            _amounts(IndiceRiga) = 0
                            _quantities(IndiceRiga) = 0

                        Else
                            ' The amount field name appends IndiceRiga without the format string
                            ' used for the line and quantity fields.
                            _amounts(IndiceRiga) = ApolloAPI.sx_GetDouble(StringTable.GetString2(29994) & IndiceRiga.ToString)
                            _quantities(IndiceRiga) = AmountFormatter.ParseRoundedInt(ApolloAPI.sx_GetString(StringTable.GetString2(29026) & IndiceRiga.ToString(StringTable.GetString2(498))))
                            ' A negative parsed quantity is replaced with 1, while 0 is kept.
                            If _quantities(IndiceRiga) < 0 Then _quantities(IndiceRiga) = 1
                            _invoiceRows(IndiceRiga).Field3 = AmountFormatter.FormatDecimal(Val(Mid(Appo, 84, 16)), 2)
                            ' If positions 100-109 hold a non-zero number, positions 137-152 are
                            ' formatted with 2 decimals. Otherwise they are copied raw.
                            If Val(Mid(Appo, 100, 10)) <> 0 Then
                                _invoiceRows(IndiceRiga).Field4 = Trim(Mid(Appo, 100, 10))
                                _invoiceRows(IndiceRiga).Field10 = AmountFormatter.FormatDecimal(Val(Mid(Appo, 137, 16)), 2)
                            Else
                                _invoiceRows(IndiceRiga).Field4 = Trim(Mid(Appo, 100, 10))
                                _invoiceRows(IndiceRiga).Field10 = Mid(Appo, 137, 16)
                            End If
                            ' Example: "   12.5" at position 161 on a record of a different type
                            ' gives -12.5 before normalising.
                            _invoiceRows(IndiceRiga).Field12 = AmountFormatter.NormalizeDecimalText(Val(Mid(Appo, 161, 7)) * segno)
                            _invoiceRows(IndiceRiga).Field6 = Trim(Mid(Appo, 115, 5))
                            If Mid(Appo, 120, 1) = StringTable.GetString2(1580) Then
                                _invoiceRows(IndiceRiga).Field7 = StringTable.GetString2(1580)
                            Else
                                _invoiceRows(IndiceRiga).Field7 = StringTable.GetString2(16796)
                            End If
                            ' This value uses AppState.PaymentTermsDays as the decimal count,
                            ' while the other numeric columns use 2.
                            _invoiceRows(IndiceRiga).Field8 = AmountFormatter.FormatDecimal(Val(Mid(Appo, 121, 16)), AppState.PaymentTermsDays)
                            _invoiceRows(IndiceRiga).Field9 = Trim(Mid(Appo, 153, 7))
                            If Mid(Appo, 160, 1) = StringTable.GetString2(1580) Then
                                _invoiceRows(IndiceRiga).Field11 = StringTable.GetString2(1580)
                            Else
                                _invoiceRows(IndiceRiga).Field11 = StringTable.GetString2(16796)
                            End If

                            ' Rows are written one after another starting at the first empty row
                            ' found, and the rows that follow are not checked again. Field9 stays
                            ' in _invoiceRows but has no grid column here.
                            .TextMatrix(Riga, 0) = _invoiceRows(IndiceRiga).Field1
                            .TextMatrix(Riga, 1) = _invoiceRows(IndiceRiga).Field2
                            .TextMatrix(Riga, 5) = _invoiceRows(IndiceRiga).Field3
                            .TextMatrix(Riga, 6) = _invoiceRows(IndiceRiga).Field4
                            ' A non-blank txtCodIVAPredf overrides column 6 for every loaded row.
                            If Trim(txtCodIVAPredf.Text) <> "" Then
                                'sceglie codice iva articolo
                                .TextMatrix(Riga, 6) = txtCodIVAPredf.Text
                            End If
                            .TextMatrix(Riga, 7) = _invoiceRows(IndiceRiga).Field10
                            .TextMatrix(Riga, 2) = _invoiceRows(IndiceRiga).Field12
                            .TextMatrix(Riga, 3) = _invoiceRows(IndiceRiga).Field6
                            .TextMatrix(Riga, 4) = _invoiceRows(IndiceRiga).Field8
                            If _invoiceRows(IndiceRiga).Field7 = StringTable.GetString2(1580) Then
                                .TextMatrix(Riga, 9) = StringTable.GetString2(1580)
                            Else
                                .TextMatrix(Riga, 9) = StringTable.GetString2(8578)
                            End If
                            If _invoiceRows(IndiceRiga).Field11 = StringTable.GetString2(1580) Then
                                .TextMatrix(Riga, 10) = StringTable.GetString2(1580)
                            Else
                                .TextMatrix(Riga, 10) = StringTable.GetString2(8578)
                            End If
                            ' Zero amounts and quantities are shown as blank cells rather than 0.
                            If _amounts(IndiceRiga) <> 0 Then
                                .TextMatrix(Riga, 11) = AmountFormatter.FormatDecimal(_amounts(IndiceRiga), 2)
                            Else
                                .TextMatrix(Riga, 11) = ""
                            End If
                            If _quantities(IndiceRiga) <> 0 Then
                                .TextMatrix(Riga, 13) = _quantities(IndiceRiga).ToString
                            Else
                                .TextMatrix(Riga, 13) = ""
                            End If
                            ' The limit is checked again after each written row, so a long
                            ' document can stop partway with the rows loaded so far left in the
                            ' grid.
                            Riga = Riga + 1
                            If Riga >= 1480 Then
                                Call MsgBoxOverrides.MsgBox(StringTable.GetString2(62208) & 1480.ToString & StringTable.GetString2(91358), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, StringTable.GetString2(1720))
                                ApolloAPI.sx_CloseAll()
                                Exit Sub
                            End If
                        End If

                    End With ' fine ciclo articoli
                Next riga0


                ' caricamento info generiche
                txtImponibileRivalsa.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91488)), 2)
                ' The totals boxes are refilled from the current record on each pass. Only the
                ' last matching record's totals remain.
                txtNonImponibile.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(30010)), 2)
                txtIVA.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(28908)), 2)
                txtImponibile.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(30032)), 2)
                txtTotFattura.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(30056)), 2)

                txtRitenuta.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91512)), 2)
                txtContributi.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91532)), 2)
                txtRivalsa.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91556)), 2)

                txtNetto.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91574)), 2)

                txtAliqRitAcc.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91588)), 2)
                txtAliqRivalsa.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91606)), 2)
                ' The contribution rate keeps 3 decimals, while the other rates and amounts keep
                ' 2.
                txtAliqContrib.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91624)), 3)
                txtAliqIVA.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91646)), 2)
                _vatAmount = ApolloAPI.sx_GetDouble(StringTable.GetString2(91488))

                _totalAmount = ApolloAPI.sx_GetDouble(StringTable.GetString2(91664))

                _taxableAmount = ApolloAPI.sx_GetDouble(StringTable.GetString2(91688))

                CodiceTrattenuta0 = ApolloAPI.sx_GetString(StringTable.GetString2(59848))
                CodiceTrattenuta1 = ApolloAPI.sx_GetString(StringTable.GetString2(91712))
                CodiceRivalsa = ApolloAPI.sx_GetString(StringTable.GetString2(91736))

                ' Each character of the code is read as a single digit, and "1" checks the box.
                ' Example: "101" checks chkRivRit and chkRivContrib and clears chkRivIVA.
                If Val(Mid(CodiceRivalsa, 1, 1)) = 1 Then
                    chkRivRit.Checked = True
                Else
                    chkRivRit.Checked = False
                End If
                If Val(Mid(CodiceRivalsa, 2, 1)) = 1 Then
                    chkRivIVA.Checked = True
                Else
                    chkRivIVA.Checked = False
                End If
                If Val(Mid(CodiceRivalsa, 3, 1)) = 1 Then
                    chkRivContrib.Checked = True
                Else
                    chkRivContrib.Checked = False
                End If


                ' Only the first two characters of CodiceTrattenuta1 drive check boxes.
                ' CodiceTrattenuta0 is read above but not used for any control.
                If Val(Mid(CodiceTrattenuta1, 1, 1)) = 1 Then
                    chkContriRit.Checked = True
                Else
                    chkContriRit.Checked = False
                End If
                If Val(Mid(CodiceTrattenuta1, 2, 1)) = 1 Then
                    chkContrIVA.Checked = True
                Else
                    chkContrIVA.Checked = False
                End If

                ' One field drives both check boxes. Each box is checked only when the field
                ' equals its own comparison string.
                If ApolloAPI.sx_GetString(StringTable.GetString2(77356)) = StringTable.GetString2(16796) Then
                    chkIVAEsigDiff.Checked = True
                Else
                    chkIVAEsigDiff.Checked = False
                End If

                If ApolloAPI.sx_GetString(StringTable.GetString2(77356)) = StringTable.GetString2(106) Then
                    chkSplitPayment.Checked = True
                Else
                    chkSplitPayment.Checked = False
                End If

                If ApolloAPI.sx_GetString(StringTable.GetString2(77498)) = StringTable.GetString2(16796) Then
                    chkTrattContrib.Checked = True
                Else
                    chkTrattContrib.Checked = False
                End If


                ' Installment slots are loaded only for the four origin codes. For any other
                ' tipoOrigine, chkScade0-3 and their text boxes keep their previous values.
                If tipoOrigine = StringTable.GetString2(50566) Or tipoOrigine = StringTable.GetString2(50548) _
                        Or tipoOrigine = StringTable.GetString2(54286) Or tipoOrigine = StringTable.GetString2(54278) Then
                    ' Slot n reads date field 91072 and amount field 91760, each with n+1
                    ' appended. An empty date unchecks the slot and fills it with the current date
                    ' text and a default amount string.
                    For NumeroRata = 0 To 3
                        CampoScadenza = StringTable.GetString2(91072) & (NumeroRata + 1).ToString
                        DestizzoneScadenza0 = StringTable.GetString2(91760) & (NumeroRata + 1).ToString
                        DestizzoneScadenza1 = ApolloAPI.sx_GetString(CampoScadenza).Trim
                        ImportoRata = ApolloAPI.sx_GetDouble(DestizzoneScadenza0)
                        If NumeroRata = 0 Then
                            If DestizzoneScadenza1 = "" Then
                                chkScade0.Checked = False
                                txtScade0.Text = AppState.CurrentDateTimeText
                                txtRataScad0.Text = StringTable.GetString2(31134)
                            Else
                                chkScade0.Checked = True
                                txtScade0.Text = DestizzoneScadenza1
                                txtRataScad0.Text = AmountFormatter.FormatDecimal(ImportoRata, 2)
                            End If
                        End If
                        If NumeroRata = 1 Then
                            If DestizzoneScadenza1 = "" Then
                                chkScade1.Checked = False
                                txtScade1.Text = AppState.CurrentDateTimeText
                                txtRataScad1.Text = StringTable.GetString2(31134)
                            Else
                                chkScade1.Checked = True
                                txtScade1.Text = DestizzoneScadenza1
                                txtRataScad1.Text = AmountFormatter.FormatDecimal(ImportoRata, 2)
                            End If
                        End If
                        If NumeroRata = 2 Then
                            If DestizzoneScadenza1 = "" Then
                                chkScade2.Checked = False
                                txtScade2.Text = AppState.CurrentDateTimeText
                                txtRataScad2.Text = StringTable.GetString2(31134)
                            Else
                                chkScade2.Checked = True
                                txtScade2.Text = DestizzoneScadenza1
                                txtRataScad2.Text = AmountFormatter.FormatDecimal(ImportoRata, 2)
                            End If
                        End If
                        If NumeroRata = 3 Then
                            If DestizzoneScadenza1 = "" Then
                                chkScade3.Checked = False
                                txtScade3.Text = AppState.CurrentDateTimeText
                                txtRataScad3.Text = StringTable.GetString2(31134)
                            Else
                                chkScade3.Checked = True
                                txtScade3.Text = DestizzoneScadenza1
                                txtRataScad3.Text = AmountFormatter.FormatDecimal(ImportoRata, 2)
                            End If
                        End If
                    Next
                End If


            Else
                Exit Do
            End If

            ' Advancing happens only after a matching record is fully loaded. AppoRiga0 is moved
            ' on only if the skip did not hit end of file.
            ApolloAPI.sx_Skip(1)
            If ApolloAPI.sx_Eof Then Exit Do
            AppoRiga0 = AppoRiga0 + 15
            Cont = Cont + 1
        Loop

        ApolloAPI.sx_Close()

        ' RigaFinale ends one below the next free grid row, so it points at the last row written
        ' if any rows were written.
        RigaFinale = Riga - 1

        ' Lookups, payment data and totals are refreshed only after the source table is closed and
        ' every item row is in the grid.
        Call LoadRowLookups() ' carica i calcoli

        ' The payment table is opened only when a payment code was loaded. A code that is not
        ' found clears the description.
        If Trim(txtCodPagamento.Text) <> "" Then
            Call BatchRunner.OpenReportTertiaryTable("", True)
            If ApolloAPI.sx_Seek(Trim(txtCodPagamento.Text)) Then
                txtDeskCodPagamento.Text = ApolloAPI.sx_GetString(StringTable.GetString2(44606)).Trim

                ApolloAPI.sx_Close()
                ' FillInstallments runs only for origins other than these three. So for the 54278
                ' origin, and for unmatched codes, it runs after the stored installments were
                ' loaded above.
                If tipoOrigine <> StringTable.GetString2(50566) And tipoOrigine <> StringTable.GetString2(50548) And tipoOrigine <> StringTable.GetString2(54286) Then
                    Call FillInstallments()
                End If
            Else
                txtDeskCodPagamento.Text = ""
            End If
            ApolloAPI.sx_Close()
        End If


        ' Totals are recalculated after the stored totals were shown. Then each of the four
        ' installment slots 0 to 3 is recalculated, the same range as the loop above.
        Call RecalculateTotals(False) ' forza calcolo totali

        ' caricamento righe ricevute
        Call RecalculateInstallments2(0)
        Call RecalculateInstallments2(1)
        Call RecalculateInstallments2(2)
        Call RecalculateInstallments2(3)

        ' imposta la riga di lavoro
        b = 0
        ' The current cell moves to the first row whose first column is empty. If there is none, b
        ' keeps 0 and the cursor goes to row 0.
        For I = 0 To flexFatture.RowCount - 1
            If Trim(flexFatture.TextMatrix(I, 0)) = "" Then
                b = I
                Exit For
            End If
        Next I
        flexFatture.Row = b
        flexFatture.Col = 0


    End Sub

#End Region

End Class
End Namespace
