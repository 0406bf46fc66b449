' Loads one stored invoice, found by a number and a tipo value, from archive tables into this
' form's header fields, line grid, totals, flags and installment controls. LoadInvoice first reads
' per-tipo text prefixes from a settings table. It then opens either the current table for that
' tipo or an archive file built from DatiAggiuntivi, seeks the invoice number and walks forward
' through the consecutive records that share that key. Each record adds header values, an optional
' heading row and up to sixteen line slots to flexFatture. After the walk the payment code is
' looked up, installments may be rebuilt, and the form's total and rate recalculations run before
' the cursor lands on the first empty grid row.
Imports Data
Imports Formatting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
    Inherits Form

    ''' <summary>
    ''' TIPO_FATTURA is the number searched for, and tipo is compared both with four table strings
    ''' and with each record's type field. DatiAggiuntivi names the archive to read and must begin
    ''' with a nonzero numeric value. _TIPO_VISUALIZZA, together with AppState.ConfirmOnExit,
    ''' decides whether heading rows are written.
    ''' </summary>
    Private Sub LoadInvoice(ByVal TIPO_FATTURA As Integer, ByVal tipo As String, Optional ByVal _TIPO_VISUALIZZA As String = "S", Optional ByVal DatiAggiuntivi As String = "")
        Dim ForzaIntestazione As Boolean = True
        Dim conta As Integer
        Dim UltimaRiga As Integer
        Dim GG As Integer
        Dim ImportoRata As Decimal
        Dim DataScadenza As String
        Dim CampoRata As String
        Dim CampoScadenza As String
        Dim NSC As Integer
        Dim FlagRivalsa As String
        Dim FlagContributo As String
        Dim CONTRIBUTO As String
        Dim Buffer1 As String
        Dim NumRiga As Integer
        Dim RIGA As Integer
        Dim NARCOKIDS As String
        Dim ic As Integer
        Dim TERMINA As Integer
        Dim IndiceConto As Integer
        Dim ContoBanca As String
        Dim TipoRecord As String
        Dim Cliente As String
        Dim RigaSelezionata As Integer
        Dim BUKI As Integer
        Dim RigheFattura As Integer
        Dim EsitoQuery As Integer
        Dim VarFiltro As String
        Dim NomeFileCorr As String = ""
        Dim ChiaveDoc As String
        Dim VarNumero As String
        Dim RecSelezAreaCorr As Integer
        Dim CampoUM As String
        Dim Codice1 As String
        Dim NumRecCorr As Integer
        Dim CampoArticolo As String = ""
        NumRecCorr = 0
        Dim AZZERA As Boolean

        ' Val returns 0 for an empty, non-numeric or zero-valued string, so the default "" and
        ' values such as "0" or "abc" all stop here with a message before any file is touched.
        If Val(DatiAggiuntivi) = 0 Then
            MsgBox(StringTable.GetString2(59630), MsgBoxStyle.Information, "")
            Exit Sub
        End If

        ' The settings path is the client code, region, a fixed spacer and the archive folder
        ' text, followed by DatiAggiuntivi. The existence test below appends a file suffix, while
        ' the open call receives the path without it.
        Codice1 = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ArchiveFolderText & DatiAggiuntivi

        If System.IO.File.Exists(Codice1 & StringTable.GetString2(90252)) = False Then
            MsgBox(StringTable.GetString2(90896) & Codice1, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' The open result is narrowed to Short and kept in BatchRunner.ScanOffsetTertiary, and the
        ' sx_Go and sx_GetString reads that follow depend on this open having succeeded.
        BatchRunner.ScanOffsetTertiary = CShort(BatchRunner.TryOpenUniqueFile(Codice1, "", StringTable.GetString2(396)))
        CampoUM = ""

        ' For the tipo compared with GetString2(54278), the settings record number equals
        ' OperationMode, and that one record supplies both FourthTextPrefix and the text held in
        ' CampoUM.
        If tipo = StringTable.GetString2(54278) Then
            RecSelezAreaCorr = OperationMode
            Apollo.ApolloAPI.sx_Go(CInt(Val(RecSelezAreaCorr)))
            FourthTextPrefix = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim()
            CampoUM = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77974)).Trim()
        End If

        ' For this tipo, CampoUM comes from record OperationMode and the prefix from record
        ' OperationMode + 4. For example, OperationMode 2 reads records 2 and 6.
        If tipo = StringTable.GetString2(54286) Then
            RecSelezAreaCorr = OperationMode
            Apollo.ApolloAPI.sx_Go(CInt(Val(RecSelezAreaCorr)))
            CampoUM = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77052)).Trim()
            RecSelezAreaCorr = OperationMode + 4
            Apollo.ApolloAPI.sx_Go(CInt(Val(RecSelezAreaCorr)))
            FirstTextPrefix = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim()
        End If

        ' Both remaining tipo values share record OperationMode + 8 for SecondTextPrefix and
        ' CampoUM, for example record 11 when OperationMode is 3.
        If tipo = StringTable.GetString2(50548) Or tipo = StringTable.GetString2(50566) Then
            RecSelezAreaCorr = OperationMode + 8
            Apollo.ApolloAPI.sx_Go(CInt(Val(RecSelezAreaCorr)))
            SecondTextPrefix = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim()
            CampoUM = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77052)).Trim()
        End If

        ' RecSelezAreaCorr still holds the last record chosen above, so for the tipo with two
        ' reads this rereads the record the prefix came from, not the one CampoUM came from. The
        ' settings area is closed right after.
        Apollo.ApolloAPI.sx_Go(CInt(Val(RecSelezAreaCorr)))
        _attachmentPath2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim()
        Apollo.ApolloAPI.sx_Close()

        ' For this tipo the value just read is discarded. _attachmentPath2 and ThirdTextPrefix
        ' both get the same fixed table string, and that string later decides whether the
        ' ThirdTextPrefix heading wording is used.
        If tipo = StringTable.GetString2(50566) Then
            _attachmentPath2 = StringTable.GetString2(90996)
            ThirdTextPrefix = StringTable.GetString2(90996)
        End If

        ' A separator string goes in front of a non-empty CampoUM so it can be appended straight
        ' after the key in heading text. An empty CampoUM adds nothing there.
        If CampoUM <> "" Then
            CampoUM = StringTable.GetString2(666) & Trim(CampoUM)
        End If

        ' The invoice number is formatted with a table format string. That same text is the seek
        ' key and the value every record's key field must equal for the walk to go on.
        VarNumero = TIPO_FATTURA.ToString(StringTable.GetString2(894))
        ChiaveDoc = VarNumero

        ' Each of the four tipo blocks chooses its source the same way. When DatiAggiuntivi equals
        ' AppState.ClientNote, a BatchRunner routine picked by OperationMode opens the current
        ' table. Otherwise a file name is built from a per-mode folder text and DatiAggiuntivi.
        If tipo = StringTable.GetString2(54278) Then
            ' In this branch an OperationMode outside 1 to 4 opens no table.
            If DatiAggiuntivi = AppState.ClientNote Then
                Select Case OperationMode
                    Case 1
                        BatchRunner.OpenReportExtraColumnAETable("", True)
                    Case 2
                        BatchRunner.OpenReportExtraColumnAATable("", True)
                    Case 3
                        BatchRunner.OpenReportExtraColumnASTable("", True)
                    Case 4
                        BatchRunner.OpenReportExtraColumnATTable("", True)
                End Select
            Else
                ' An OperationMode outside 1 to 4 leaves NomeFileCorr as "". File.Exists returns
                ' False for an empty path, so that case ends in the missing-file message below.
                Select Case OperationMode
                    Case 1
                        NomeFileCorr = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonIgnoreText & DatiAggiuntivi & StringTable.GetString2(90252)
                    Case 2
                        NomeFileCorr = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonGridText & DatiAggiuntivi & StringTable.GetString2(90252)
                    Case 3
                        NomeFileCorr = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonTodayText & DatiAggiuntivi & StringTable.GetString2(90252)
                    Case 4
                        NomeFileCorr = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonWeekText & DatiAggiuntivi & StringTable.GetString2(90252)
                End Select
                ' Before returning, all open areas are closed and focus goes back to the invoice
                ' number box so the entry can be corrected.
                If Not System.IO.File.Exists(NomeFileCorr) Then
                    MsgBox(StringTable.GetString2(90264) & NomeFileCorr & StringTable.GetString2(90300) & DatiAggiuntivi, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Apollo.ApolloAPI.sx_CloseAll()
                    InvoiceNumberTextBox.Focus()
                    Exit Sub
                End If
                ' The open result is kept in NumRecCorr, and the order is switched to the tag
                ' found by sx_TagArea before the seek further down.
                NumRecCorr = BatchRunner.TryOpenUniqueFile(NomeFileCorr, "", StringTable.GetString2(396))
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            End If
        End If

        ' This tipo has its own routines per mode, including AcquireOrderLock for mode 2 and
        ' RunScanSequence for mode 4, and its own folder texts.
        If tipo = StringTable.GetString2(54286) Then
            If DatiAggiuntivi = AppState.ClientNote Then
                Select Case OperationMode
                    Case 1
                        BatchRunner.OpenReportExtraColumnADTable("", True)
                    Case 2
                        BatchRunner.AcquireOrderLock("")
                    Case 3
                        BatchRunner.OpenReportExtraColumnAPTable("", True)
                    Case 4
                        BatchRunner.RunScanSequence("", True)
                End Select
            Else
                Select Case OperationMode
                    Case 1
                        NomeFileCorr = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonAllText & DatiAggiuntivi & StringTable.GetString2(90252)
                    Case 2
                        NomeFileCorr = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonChartText & DatiAggiuntivi & StringTable.GetString2(90252)
                    Case 3
                        NomeFileCorr = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonYesterdayText & DatiAggiuntivi & StringTable.GetString2(90252)
                    Case 4
                        NomeFileCorr = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonMonthText & DatiAggiuntivi & StringTable.GetString2(90252)
                End Select
                If Not System.IO.File.Exists(NomeFileCorr) Then
                    MsgBox(StringTable.GetString2(90264) & NomeFileCorr & StringTable.GetString2(90300) & DatiAggiuntivi, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Apollo.ApolloAPI.sx_CloseAll()
                    InvoiceNumberTextBox.Focus()
                    Exit Sub
                End If
                NumRecCorr = BatchRunner.TryOpenUniqueFile(NomeFileCorr, "", StringTable.GetString2(396))
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            End If
        End If

        If tipo = StringTable.GetString2(50548) Then
            If DatiAggiuntivi = AppState.ClientNote Then
                Select Case OperationMode
                    Case 1
                        BatchRunner.RunOrderFive("", True)
                    Case 2
                        BatchRunner.OpenReportExtraColumnBBTable("", True)
                    Case 3
                        BatchRunner.OpenReportExtraColumnBFTable("", True)
                    Case 4
                        BatchRunner.OpenReportExtraColumnBGTable("", True)
                End Select
            Else
                Select Case OperationMode
                    Case 1
                        NomeFileCorr = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonLinkText & DatiAggiuntivi & StringTable.GetString2(90252)
                    Case 2
                        NomeFileCorr = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonSplitText & DatiAggiuntivi & StringTable.GetString2(90252)
                    Case 3
                        NomeFileCorr = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonUnlinkText & DatiAggiuntivi & StringTable.GetString2(90252)
                    Case 4
                        NomeFileCorr = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonMergeText & DatiAggiuntivi & StringTable.GetString2(90252)
                End Select
                If Not System.IO.File.Exists(NomeFileCorr) Then
                    MsgBox(StringTable.GetString2(90264) & NomeFileCorr & StringTable.GetString2(90300) & DatiAggiuntivi, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Apollo.ApolloAPI.sx_CloseAll()
                    InvoiceNumberTextBox.Focus()
                    Exit Sub
                End If
                NumRecCorr = BatchRunner.TryOpenUniqueFile(NomeFileCorr, "", StringTable.GetString2(396))
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            End If
        End If

        ' This tipo uses the retry scan routines when the current table is opened.
        If tipo = StringTable.GetString2(50566) Then
            If DatiAggiuntivi = AppState.ClientNote Then
                Select Case OperationMode
                    Case 1
                        BatchRunner.RunTertiaryScanWithRetry("", True)
                    Case 2
                        BatchRunner.RunQuaternaryScanWithRetry("", True)
                    Case 3
                        BatchRunner.RunQuinaryScanWithRetry("", True)
                    Case 4
                        BatchRunner.RunSenaryScanWithRetry("", True)
                End Select
            Else
                Select Case OperationMode
                    Case 1
                        NomeFileCorr = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonReturnText & DatiAggiuntivi & StringTable.GetString2(90252)
                    Case 2
                        NomeFileCorr = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonBookText & DatiAggiuntivi & StringTable.GetString2(90252)
                    Case 3
                        NomeFileCorr = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonShipText & DatiAggiuntivi & StringTable.GetString2(90252)
                    Case 4
                        NomeFileCorr = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonRestoreText & DatiAggiuntivi & StringTable.GetString2(90252)
                End Select
                If Not System.IO.File.Exists(NomeFileCorr) Then
                    MsgBox(StringTable.GetString2(90264) & NomeFileCorr & StringTable.GetString2(90300) & DatiAggiuntivi, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Apollo.ApolloAPI.sx_CloseAll()
                    InvoiceNumberTextBox.Focus()
                    Exit Sub
                End If
                NumRecCorr = BatchRunner.TryOpenUniqueFile(NomeFileCorr, "", StringTable.GetString2(396))
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            End If
        End If

        ' The filter is applied only when AppState.UnitOfMeasure differs from a table string.
        ' Otherwise only the key comparison in the loop limits which records are loaded.
        If AppState.UnitOfMeasure <> StringTable.GetString2(360) Then
            ' Every occurrence of the delimiter is stripped from DatiAggiuntivi and one delimiter
            ' is put on each side. A value that already contained delimiters therefore ends up
            ' with just the outer pair.
            VarFiltro = StringTable.GetString2(1978) & Replace(DatiAggiuntivi, StringTable.GetString2(1978), "") & StringTable.GetString2(1978)
            Dim FiltroQuery As String = StringTable.GetString2(91022) & VarFiltro
            Apollo.ApolloAPI.sx_SetFilter(FiltroQuery)
            ' The same expression is passed both to sx_SetFilter and to sx_Query.
            EsitoQuery = Apollo.ApolloAPI.sx_Query(FiltroQuery)
            RigheFattura = Apollo.ApolloAPI.sx_QueryRecCount()
        End If

        ' A seek result of 0 is treated as not found. The area is closed, and a message naming
        ' both the number and DatiAggiuntivi is shown before returning.
        If Apollo.ApolloAPI.sx_Seek(VarNumero) = 0 Then
            Apollo.ApolloAPI.sx_Close()
            MsgBox(StringTable.GetString2(62906) & VarNumero & StringTable.GetString2(480) & DatiAggiuntivi, _
                   MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            InvoiceNumberTextBox.Focus()
            Exit Sub
        End If

        ' BUKI starts at 1 and grows by 15 per record. It only feeds the BUKI < 1465 guard and the
        ' RIGA loop bounds, so at most 98 records (BUKI 1, 16, ..., 1456) are loaded before the
        ' guard ends the walk.
        BUKI = 1
        Dim ent As Boolean = True
        ' ent stays True only for the first matching record, which is the only one whose bank
        ' account index is read. SegnoQuant is reset on every pass.
        Dim SegnoQuant As Short = 1
        RigaSelezionata = 1

        ' Each pass reads the record under the cursor, starting at the one the seek found, and
        ' ends with a skip, so records are taken in the area's current order.
        Do
            Cliente = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616)))

            SegnoQuant = 1
            TipoRecord = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(61138))
            ' A record whose type field differs from tipo has its quantities negated and gets the
            ' NARCOKIDS marker in its heading, so quantity 3 shows as -3. The field is compared
            ' untrimmed, so any padding must match tipo exactly.
            If tipo <> TipoRecord Then
                SegnoQuant = -1
            End If

            CampoArticolo = ""
            ' Only these two tipo values read CampoArticolo. For the others it stays empty, and it
            ' is only consulted inside those two tipo blocks.
            If tipo = StringTable.GetString2(50548) Or tipo = StringTable.GetString2(50566) Then
                CampoArticolo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91072)).Trim()
            End If

            ' The walk stops at the first record with another key, or once the BUKI cap is
            ' reached, through the Exit Do in the Else branch.
            If Cliente = ChiaveDoc And BUKI < 1465 Then
                ' Header fields are overwritten by every matching record, so the values left on
                ' the form are those of the last record in the run.
                txtCliente.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29648)).Trim()
                mskDeskConto.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29926)).Trim()
                mskDeskContoExtra.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91086)).Trim()
                _txtIndirizzo_0.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91106)).Trim()
                _txtIndirizzo_1.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91130)).Trim()
                _txtIndirizzo_2.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91154)).Trim()
                txtDestina0.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91178)).Trim()
                txtDestina1.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91198)).Trim()
                txtIndirizzoDesti0.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91218)).Trim()
                txtIndirizzoDesti1.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91240)).Trim()
                txtIndirizzoDesti2.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91262)).Trim()
                ' The destination ID is read only for the tipo values compared with
                ' GetString2(54286) and GetString2(54278). For the others, txtID_Desti keeps its
                ' previous text.
                If tipo = StringTable.GetString2(54286) Or tipo = StringTable.GetString2(54278) Then
                    txtID_Desti.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91284)).Trim()
                End If

                cmbPagamento.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(90406)).Trim()
                txtCodPagamento.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(90428)).Trim()

                cmbVettore.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(85936)).Trim()
                Dim SegnoDoc As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29676))

                ' This second read of the same payment field is not trimmed, and it is the value
                ' that stays in cmbPagamento.
                cmbPagamento.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(90406))
                ' When CanRepeatLast is False the note boxes are appended to, not replaced. Each
                ' record adds a separator and its trimmed note to whatever the box already holds,
                ' so notes from every record in the run, and any earlier text, pile up. The tax
                ' codes are read only in this case.
                If CanRepeatLast = False Then
                    Me.txtNOTE1.Text = Trim(Me.txtNOTE1.Text & StringTable.GetString2(480) & Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29694))))
                    Me.txtNOTE2.Text = Trim(Me.txtNOTE2.Text & StringTable.GetString2(480) & Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91306))))
                    Me.txtNOTE3.Text = Trim(Me.txtNOTE3.Text & StringTable.GetString2(480) & Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91320))))
                    txtCodFiscale.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29946)).Trim()
                    txtPIVA.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29970)).Trim()
                End If

                If ent Then

                    ContoBanca = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91334)).Trim()

                    ' An empty bank field leaves the selection as it was. A value Val reads as 0
                    ' selects the first entry, and "3" selects index 2 only if the combo holds at
                    ' least three items.
                    If ContoBanca <> "" Then
                        IndiceConto = CInt(Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91334)).Trim()))
                        If IndiceConto = 0 Then
                            IndiceConto = 1
                        End If
                        If cmbContoBancarioPG.Items.Count > IndiceConto - 1 Then
                            cmbContoBancarioPG.SelectedIndex = IndiceConto - 1
                        End If
                    End If
                End If

                ' 1481 stands for "no empty row found". The scan picks the first grid row whose
                ' column 0 is blank, and because it reruns for each record it lands after the rows
                ' written for earlier records.
                TERMINA = 1481
                With flexFatture
                    For ic = 0 To .RowCount - 1
                        If Trim(.TextMatrix(ic, 0)) = "" Then
                            TERMINA = ic
                            RigaSelezionata = TERMINA
                            Exit For
                        End If
                    Next ic
                End With
                ' The grid has at most 1480 usable rows. When no free row exists below that, the
                ' limit is reported, all areas are closed and the method returns without running
                ' ResolveInvoiceLines or the recalculations at the end.
                If TERMINA < 1480 Then
                Else
                    MsgBox(StringTable.GetString2(62208) & 1480.ToString() & StringTable.GetString2(62292), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    Apollo.ApolloAPI.sx_CloseAll()
                    Exit Sub
                End If

                ' ForzaIntestazione is set True and never changed, so this block runs for every
                ' matching record, not only the first. It is also where ent is cleared.
                If ent Or ForzaIntestazione Then
                    ent = False
                    ' A heading row is written only when _TIPO_VISUALIZZA equals a table string or
                    ' AppState.ConfirmOnExit is set. Otherwise TERMINA is not advanced, and this
                    ' record's lines follow the previous record's lines directly.
                    If _TIPO_VISUALIZZA = StringTable.GetString2(106) Or AppState.ConfirmOnExit Then

                        With flexFatture
                            ' Column 0 gets a fixed marker, which also makes the row non-blank for
                            ' the free-row scan on the next record.
                            .TextMatrix(TERMINA, 0) = StringTable.GetString2(30530)

                            NARCOKIDS = ""
                            If SegnoQuant <> 1 Then
                                NARCOKIDS = StringTable.GetString2(99742)
                            End If

                            ' With ConfirmOnExit, the wording for this tipo depends on whether
                            ' InvoiceKind is 0, 3, 4 or 7. A non-empty FirstTextPrefix then
                            ' replaces either wording.
                            If tipo = StringTable.GetString2(54286) Then
                                If InvoiceKind = 0 Or InvoiceKind = 4 Or InvoiceKind = 3 Or InvoiceKind = 7 Then
                                    If AppState.ConfirmOnExit Then
                                        .TextMatrix(TERMINA, 1) = StringTable.GetString2(61662) & Cliente & CampoUM & StringTable.GetString2(59834) & SegnoDoc

                                        .TextMatrix(TERMINA, 3) = StringTable.GetString2(61716)
                                    End If

                                Else
                                    If AppState.ConfirmOnExit Then
                                        .TextMatrix(TERMINA, 1) = StringTable.GetString2(61724) & Cliente & CampoUM & StringTable.GetString2(59834) & SegnoDoc

                                        .TextMatrix(TERMINA, 3) = StringTable.GetString2(61716)
                                    End If
                                End If
                                ' The replacement text is the prefix, the optional marker, a table
                                ' string, the key, CampoUM, another table string and the record's
                                ' SegnoDoc field.
                                If Trim(FirstTextPrefix) <> "" Then
                                    .TextMatrix(TERMINA, 1) = _
                            FirstTextPrefix & NARCOKIDS & StringTable.GetString2(61756) & Cliente & CampoUM & StringTable.GetString2(59834) & SegnoDoc

                                    .TextMatrix(TERMINA, 3) = StringTable.GetString2(61716)
                                End If

                            End If

                            ' When the first four characters of CampoArticolo, padded with spaces,
                            ' equal a table string, the heading shows characters 5 to 9 of it
                            ' instead of the key. For example, "PQRS123" yields "123  ".
                            If tipo = StringTable.GetString2(50548) Then
                                If InvoiceKind = 0 Or InvoiceKind = 4 Or InvoiceKind = 3 Or InvoiceKind = 7 Then
                                    If AppState.ConfirmOnExit Then
                                        If Mid(CampoArticolo & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                                            .TextMatrix(TERMINA, 1) = StringTable.GetString2(61786) & Mid(CampoArticolo & Space(10), 5, 5)
                                        Else
                                            .TextMatrix(TERMINA, 1) = StringTable.GetString2(61862) & Cliente & CampoUM & StringTable.GetString2(59834) & SegnoDoc
                                        End If
                                    End If
                                Else
                                    If AppState.ConfirmOnExit Then
                                        If Mid(CampoArticolo & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                                            .TextMatrix(TERMINA, 1) = StringTable.GetString2(61916) & Mid(CampoArticolo & Space(10), 5, 5)
                                        Else
                                            .TextMatrix(TERMINA, 1) = StringTable.GetString2(61968) & Cliente & CampoUM & StringTable.GetString2(59834) & SegnoDoc
                                        End If
                                    End If
                                End If
                                ' A non-empty SecondTextPrefix overrides the ConfirmOnExit
                                ' wording, using the same four-character test.
                                If Trim(SecondTextPrefix) <> "" Then
                                    If Mid(CampoArticolo & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                                        .TextMatrix(TERMINA, 1) = SecondTextPrefix & NARCOKIDS & StringTable.GetString2(62000) & Mid(CampoArticolo & Space(10), 5, 5)
                                    Else
                                        .TextMatrix(TERMINA, 1) = SecondTextPrefix & NARCOKIDS & StringTable.GetString2(61756) & Cliente & CampoUM & StringTable.GetString2(59834) & SegnoDoc
                                    End If
                                End If

                            End If

                            ' This tipo mirrors the one above with ThirdTextPrefix as the
                            ' override. Both InvoiceKind branches use the same text when the
                            ' four-character test matches.
                            If tipo = StringTable.GetString2(50566) Then
                                If InvoiceKind = 0 Or InvoiceKind = 4 Or InvoiceKind = 3 Or InvoiceKind = 7 Then
                                    If AppState.ConfirmOnExit Then
                                        If Mid(CampoArticolo & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                                            .TextMatrix(TERMINA, 1) = StringTable.GetString2(62038) & Mid(CampoArticolo & Space(10), 5, 5)
                                        Else
                                            .TextMatrix(TERMINA, 1) = StringTable.GetString2(62098) & Cliente & CampoUM & StringTable.GetString2(59834) & SegnoDoc
                                        End If

                                    End If
                                Else
                                    If AppState.ConfirmOnExit Then
                                        If Mid(CampoArticolo & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                                            .TextMatrix(TERMINA, 1) = StringTable.GetString2(62038) & Mid(CampoArticolo & Space(10), 5, 5)
                                        Else
                                            .TextMatrix(TERMINA, 1) = StringTable.GetString2(62136) & Cliente & CampoUM & StringTable.GetString2(59834) & SegnoDoc
                                        End If
                                    End If
                                End If

                                If Trim(ThirdTextPrefix) <> "" Then
                                    If Mid(CampoArticolo & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                                        .TextMatrix(TERMINA, 1) = ThirdTextPrefix & NARCOKIDS & StringTable.GetString2(62000) & Mid(CampoArticolo & Space(10), 5, 5)
                                    Else
                                        .TextMatrix(TERMINA, 1) = ThirdTextPrefix & NARCOKIDS & StringTable.GetString2(61756) & Cliente & CampoUM & StringTable.GetString2(59834) & SegnoDoc
                                    End If
                                End If
                            End If

                            ' For this tipo column 1 is always written, whatever InvoiceKind or
                            ' ConfirmOnExit is: with FourthTextPrefix when it is non-empty,
                            ' otherwise with a fixed table string.
                            If tipo = StringTable.GetString2(54278) Then
                                If Trim(FourthTextPrefix) <> "" Then
                                    .TextMatrix(TERMINA, 1) = _
                                          FourthTextPrefix & NARCOKIDS & StringTable.GetString2(61756) & Cliente & CampoUM & StringTable.GetString2(59834) & SegnoDoc
                                Else
                                    .TextMatrix(TERMINA, 1) = StringTable.GetString2(62176) & Cliente & CampoUM & StringTable.GetString2(59834) & SegnoDoc
                                End If
                            End If

                            ' Column 3 is set here for every tipo. Columns 2, 4 to 7, 9 and 11 to
                            ' 13 are cleared so the heading carries no amounts, while columns 8
                            ' and 10 are left as they were.
                            .TextMatrix(TERMINA, 3) = StringTable.GetString2(61716)


                            .TextMatrix(TERMINA, 5) = ""
                            .TextMatrix(TERMINA, 6) = ""
                            .TextMatrix(TERMINA, 7) = ""
                            .TextMatrix(TERMINA, 2) = ""
                            .TextMatrix(TERMINA, 4) = ""
                            .TextMatrix(TERMINA, 9) = ""
                            .TextMatrix(TERMINA, 11) = ""
                            .TextMatrix(TERMINA, 12) = ""
                            .TextMatrix(TERMINA, 13) = ""


                            ' Reaching 1480 right after a heading leaves the walk through Exit Do
                            ' without a message. Unlike the line-row limit below, the totals and
                            ' recalculations after the loop still run.
                            TERMINA = TERMINA + 1
                            If TERMINA >= 1480 Then

                                Exit Do
                            End If


                        End With
                    End If

                End If

                ' Each record holds sixteen line slots. NumRiga runs from 1 to 16 whatever BUKI
                ' is, so _invoiceRows, _rowAmounts and _rowPackageCounts must accept indexes 1
                ' through 16, and each record overwrites them.
                For RIGA = BUKI To BUKI + 15
                    NumRiga = 1 + (RIGA - BUKI)
                    With flexFatture
                        ' The field name is a prefix plus NumRiga formatted with a table format
                        ' string. Its fixed-width value is sliced by position: 1–13, 14–83, 84–99,
                        ' 100–109, 115–119, 120, 121–136, 137–152, 153–159, 160 and 161–167.
                        Buffer1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29806) & NumRiga.ToString(StringTable.GetString2(498)))
                        _invoiceRows(NumRiga).Field1 = Trim(Mid(Buffer1, 1, 13))
                        _invoiceRows(NumRiga).Field2 = Trim(Mid(Buffer1, 14, 70))
                        ' A slot whose first 13 characters are blank is empty. Its cache entries
                        ' are reset and nothing goes to the grid, so empty slots leave no gaps
                        ' between rows.
                        If Trim(_invoiceRows(NumRiga).Field1) = "" Then
                            _invoiceRows(NumRiga).Field3 = ""
                            _invoiceRows(NumRiga).Field4 = ""
                            _invoiceRows(NumRiga).Field12 = ""
                            _invoiceRows(NumRiga).Field6 = ""
                            _invoiceRows(NumRiga).Field7 = StringTable.GetString2(1580)
                            _invoiceRows(NumRiga).Field8 = ""
                            _invoiceRows(NumRiga).Field10 = ""
                            _invoiceRows(NumRiga).Field9 = ""
                            _invoiceRows(NumRiga).Field11 = StringTable.GetString2(1580)
                            _rowAmounts(NumRiga) = 0D
                            _rowPackageCounts(NumRiga) = 0
                        Else
                            ' For a filled slot, the amount and the package count come from
                            ' separate numbered fields, not from the fixed-width text. A negative
                            ' count is stored as 1.
                            _rowAmounts(NumRiga) = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(29994) & NumRiga.ToString()))
                            _rowPackageCounts(NumRiga) = CShort(AmountFormatter.ParseRoundedInt(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29026) & NumRiga.ToString(StringTable.GetString2(498)))))
                            If _rowPackageCounts(NumRiga) < 0 Then
                                _rowPackageCounts(NumRiga) = 1
                            End If
                            ' Val reads the leading number of a slice and ignores spaces, so a
                            ' blank slice is formatted as zero.
                            _invoiceRows(NumRiga).Field3 = AmountFormatter.FormatDecimal(CDec(Val(Mid(Buffer1, 84, 16))), 2)
                            ' When the 100–109 slice is numerically nonzero, the 137–152 slice is
                            ' formatted to 2 places. Otherwise that slice is copied raw and
                            ' untrimmed.
                            If Val(Mid(Buffer1, 100, 10)) <> 0 Then
                                _invoiceRows(NumRiga).Field4 = Trim(Mid(Buffer1, 100, 10))
                                _invoiceRows(NumRiga).Field10 = AmountFormatter.FormatDecimal(CDec(Val(Mid(Buffer1, 137, 16))), 2)
                            Else
                                _invoiceRows(NumRiga).Field4 = Trim(Mid(Buffer1, 100, 10))
                                _invoiceRows(NumRiga).Field10 = Mid(Buffer1, 137, 16)
                            End If
                            ' The quantity is multiplied by SegnoQuant before
                            ' NormalizeDecimalText. A slice of "   2.5 " on a record of another
                            ' type becomes -2.5.
                            _invoiceRows(NumRiga).Field12 = AmountFormatter.NormalizeDecimalText(CStr(Val(Mid(Buffer1, 161, 7)) * SegnoQuant))
                            _invoiceRows(NumRiga).Field6 = Trim(Mid(Buffer1, 115, 5))
                            ' Each one-character flag keeps the table string when it matches and
                            ' becomes a second table string otherwise. The grid later shows a
                            ' third string for that second case.
                            If Mid(Buffer1, 120, 1) = StringTable.GetString2(1580) Then
                                _invoiceRows(NumRiga).Field7 = StringTable.GetString2(1580)
                            Else
                                _invoiceRows(NumRiga).Field7 = StringTable.GetString2(16796)
                            End If
                            ' This slice is formatted with AppState.PaymentTermsDays decimal
                            ' places instead of 2.
                            _invoiceRows(NumRiga).Field8 = AmountFormatter.FormatDecimal(CDec(Val(Mid(Buffer1, 121, 16))), AppState.PaymentTermsDays)
                            _invoiceRows(NumRiga).Field9 = Trim(Mid(Buffer1, 153, 7))
                            If Mid(Buffer1, 160, 1) = StringTable.GetString2(1580) Then
                                _invoiceRows(NumRiga).Field11 = StringTable.GetString2(1580)
                            Else
                                _invoiceRows(NumRiga).Field11 = StringTable.GetString2(16796)
                            End If

                            ' Cached values go to grid columns 0, 1, 5, 6, 7, 2, 3 and 4, then the
                            ' flags to 9 and 10, the amount to 11 and the package count to 13.
                            .TextMatrix(TERMINA, 0) = _invoiceRows(NumRiga).Field1
                            .TextMatrix(TERMINA, 1) = _invoiceRows(NumRiga).Field2
                            .TextMatrix(TERMINA, 5) = _invoiceRows(NumRiga).Field3
                            .TextMatrix(TERMINA, 6) = _invoiceRows(NumRiga).Field4
                            ' A non-empty txtCodIVAPredf overrides column 6 for every line loaded.
                            If Trim(txtCodIVAPredf.Text) <> "" Then
                                .TextMatrix(TERMINA, 6) = txtCodIVAPredf.Text
                            End If
                            .TextMatrix(TERMINA, 7) = _invoiceRows(NumRiga).Field10
                            .TextMatrix(TERMINA, 2) = _invoiceRows(NumRiga).Field12
                            .TextMatrix(TERMINA, 3) = _invoiceRows(NumRiga).Field6
                            .TextMatrix(TERMINA, 4) = _invoiceRows(NumRiga).Field8
                            If _invoiceRows(NumRiga).Field7 = StringTable.GetString2(1580) Then
                                .TextMatrix(TERMINA, 9) = StringTable.GetString2(1580)
                            Else
                                .TextMatrix(TERMINA, 9) = StringTable.GetString2(8578)
                            End If
                            If _invoiceRows(NumRiga).Field11 = StringTable.GetString2(1580) Then
                                .TextMatrix(TERMINA, 10) = StringTable.GetString2(1580)
                            Else
                                .TextMatrix(TERMINA, 10) = StringTable.GetString2(8578)
                            End If
                            ' Zero amounts and zero package counts show as blank cells, not as 0.
                            If _rowAmounts(NumRiga) <> 0D Then
                                .TextMatrix(TERMINA, 11) = AmountFormatter.FormatDecimal(_rowAmounts(NumRiga), 2)
                            Else
                                .TextMatrix(TERMINA, 11) = ""
                            End If
                            If _rowPackageCounts(NumRiga) <> 0 Then
                                .TextMatrix(TERMINA, 13) = _rowPackageCounts(NumRiga).ToString()
                            Else
                                .TextMatrix(TERMINA, 13) = ""
                            End If

                            ' Running out of rows on a line stops the whole load with the limit
                            ' message and closes all areas. Lines already placed stay in the grid,
                            ' but the totals, payment lookup and recalculations are skipped.
                            TERMINA = TERMINA + 1
                            If TERMINA < 1480 Then
                            Else
                                MsgBox(StringTable.GetString2(62208) & 1480.ToString() & StringTable.GetString2(62292), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                Apollo.ApolloAPI.sx_CloseAll()
                                Exit Sub
                            End If
                        End If
                    End With
                Next RIGA

                ' Totals and rates come from the record's own fields and use 2 places, except the
                ' contribution rate at 3. Because this runs for every record, the last record's
                ' values remain.
                txtImponibileRivalsa.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91488))), 2)
                txtNonImponibile.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30010))), 2)
                txtIVA.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(28908))), 2)
                txtImponibile.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30032))), 2)
                txtTotFattura.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30056))), 2)
                txtRitenuta.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91512))), 2)
                txtContributi.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91532))), 2)
                txtRivalsa.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91556))), 2)
                txtNetto.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91574))), 2)
                txtAliqRitAcc.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91588))), 2)
                txtAliqRivalsa.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91606))), 2)
                txtAliqContrib.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91624))), 3)
                txtAliqIVA.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91646))), 2)
                _totalWithholding = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91488)))
                _totalTaxable = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91664)))
                _totalVat = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91688)))
                CONTRIBUTO = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(59848))
                FlagContributo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91712))
                FlagRivalsa = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91736))
                ' Each flag string is read position by position, and a digit 1 checks the matching
                ' box. "101" in FlagRivalsa checks chkRivRit and chkRivContrib and clears
                ' chkRivIVA, and a missing position reads as 0.
                If Val(Mid(FlagRivalsa, 1, 1)) = 1 Then
                    chkRivRit.Checked = True
                Else
                    chkRivRit.Checked = False
                End If
                If Val(Mid(FlagRivalsa, 2, 1)) = 1 Then
                    chkRivIVA.Checked = True
                Else
                    chkRivIVA.Checked = False
                End If
                If Val(Mid(FlagRivalsa, 3, 1)) = 1 Then
                    chkRivContrib.Checked = True
                Else
                    chkRivContrib.Checked = False
                End If
                If Val(Mid(FlagContributo, 1, 1)) = 1 Then
                    chkContriRit.Checked = True
                Else
                    chkContriRit.Checked = False
                End If
                If Val(Mid(FlagContributo, 2, 1)) = 1 Then
                    chkContrIVA.Checked = True
                Else
                    chkContrIVA.Checked = False
                End If
                ' chkIVAEsigDiff and chkSplitPayment both test the same field, against different
                ' table strings.
                If Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77356)) = StringTable.GetString2(16796) Then
                    chkIVAEsigDiff.Checked = True
                Else
                    chkIVAEsigDiff.Checked = False
                End If
                If Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77356)) = StringTable.GetString2(106) Then
                    chkSplitPayment.Checked = True
                Else
                    chkSplitPayment.Checked = False
                End If
                If Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77498)) = StringTable.GetString2(16796) Then
                    chkTrattContrib.Checked = True
                Else
                    chkTrattContrib.Checked = False
                End If

                ' These are the same four tipo values handled above, so any other tipo leaves the
                ' installment controls as they were.
                If tipo = StringTable.GetString2(50566) Or tipo = StringTable.GetString2(50548) Or tipo = StringTable.GetString2(54286) Or tipo = StringTable.GetString2(54278) Then
                    For NSC = 0 To 3
                        ' Date and amount field names are each a prefix plus 1 to 4. NSC 0 to 3
                        ' maps to the controls ending in 0 to 3.
                        CampoScadenza = StringTable.GetString2(91072) & (NSC + 1).ToString()
                        CampoRata = StringTable.GetString2(91760) & (NSC + 1).ToString()
                        DataScadenza = Apollo.ApolloAPI.sx_GetString(CampoScadenza).Trim()
                        ImportoRata = CDec(Apollo.ApolloAPI.sx_GetDouble(CampoRata))
                        If NSC = 0 Then
                            ' An empty date unchecks the installment, fills its date box with the
                            ' current date text and its amount box with a fixed table string. A
                            ' present date checks it and shows the amount to 2 places.
                            If DataScadenza = "" Then
                                chkScade0.Checked = False
                                txtScade0.Text = AppState.CurrentDateTimeText
                                txtRataScad0.Text = StringTable.GetString2(31134)
                            Else
                                chkScade0.Checked = True
                                txtScade0.Text = DataScadenza
                                txtRataScad0.Text = AmountFormatter.FormatDecimal(ImportoRata, 2)
                            End If
                        End If
                        If NSC = 1 Then
                            If DataScadenza = "" Then
                                chkScade1.Checked = False
                                txtScade1.Text = AppState.CurrentDateTimeText
                                txtRataScad1.Text = StringTable.GetString2(31134)
                            Else
                                chkScade1.Checked = True
                                txtScade1.Text = DataScadenza
                                txtRataScad1.Text = AmountFormatter.FormatDecimal(ImportoRata, 2)
                            End If
                        End If
                        If NSC = 2 Then
                            If DataScadenza = "" Then
                                chkScade2.Checked = False
                                txtScade2.Text = AppState.CurrentDateTimeText
                                txtRataScad2.Text = StringTable.GetString2(31134)
                            Else
                                chkScade2.Checked = True
                                txtScade2.Text = DataScadenza
                                txtRataScad2.Text = AmountFormatter.FormatDecimal(ImportoRata, 2)
                            End If
                        End If
                        If NSC = 3 Then
                            If DataScadenza = "" Then
                                chkScade3.Checked = False
                                txtScade3.Text = AppState.CurrentDateTimeText
                                txtRataScad3.Text = StringTable.GetString2(31134)
                            Else
                                chkScade3.Checked = True
                                txtScade3.Text = DataScadenza
                                txtRataScad3.Text = AmountFormatter.FormatDecimal(ImportoRata, 2)
                            End If
                        End If
                    Next NSC
                End If

            Else
                ' The record with another key, or the one reached after the BUKI cap, ends the
                ' walk without being loaded.
                Exit Do
            End If


            ' The cursor moves one record forward, and reaching end of file also ends the walk.
            Apollo.ApolloAPI.sx_Skip(1)

            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                Exit Do
            End If
            BUKI = BUKI + 15
            GG = GG + 1
        Loop

        ' The invoice area is closed here, and TERMINA - 1 is the last grid row filled.
        Apollo.ApolloAPI.sx_Close()
        UltimaRiga = TERMINA - 1

        ' ResolveInvoiceLines runs only after the grid is filled and the invoice area is closed.
        ResolveInvoiceLines()
        ' The table opened here is searched with the trimmed payment code left in txtCodPagamento
        ' by the last record read.
        BatchRunner.OpenReportTertiaryTable("", True)

        If Apollo.ApolloAPI.sx_Seek(Trim(txtCodPagamento.Text)) <> 0 Then

            txtDeskCodPagamento.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606)).Trim()

            Apollo.ApolloAPI.sx_Close()

            ' Of the four tipo values handled above, only the one compared with GetString2(54278)
            ' gets here. It then calls LoadInstallments, UpdateDueDays for 0 to 3 and
            ' RecalculateInstallmentAmounts(0), in that order. The other three keep the
            ' installments read from the records.
            If tipo <> StringTable.GetString2(50566) And tipo <> StringTable.GetString2(50548) And tipo <> StringTable.GetString2(54286) Then
                LoadInstallments()
                For conta = 0 To 3
                    UpdateDueDays(CShort(conta))
                Next conta
                RecalculateInstallmentAmounts(0)
            End If
        Else
            txtDeskCodPagamento.Text = ""
        End If
        ' This close runs on both paths, so on the found path it follows the close already done
        ' inside the If.
        Apollo.ApolloAPI.sx_Close()

        ' The recalculations run only once every field and grid row is in place.
        ' RecalculateRatePercentages is called for indexes 0 to 3 in turn.
        RecalculateInvoiceTotals(False)

        RecalculateRatePercentages(0)
        RecalculateRatePercentages(1)
        RecalculateRatePercentages(2)
        RecalculateRatePercentages(3)
        ' The final selection is the first row whose column 0 is blank, or row 0 when the grid has
        ' none, with column 0 active.
        RigaSelezionata = 0
        For conta = 0 To flexFatture.RowCount - 1
            If Trim(flexFatture.TextMatrix(conta, 0)) = "" Then
                RigaSelezionata = conta
                Exit For
            End If
        Next conta

        flexFatture.Row = RigaSelezionata
        flexFatture.Col = 0

    End Sub

End Class
End Namespace
