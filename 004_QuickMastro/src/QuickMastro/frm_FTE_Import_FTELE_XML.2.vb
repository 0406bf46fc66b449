' Loads default account codes and their row mappings from Apollo tables into this form, resolves a
' description for each code through a record lookup, and flags any required code that is left
' empty. LoadContiPredefinitiFA reads record 1 of a settings table into the code text boxes and
' copies the payment code of each later record into gridModPag. It then fills gridAliqCosti and
' _ivaAccountMappings from a second table keyed by VAT code. If any record has no payment code, it
' calls RegistraContiPredefinitiFA, which reopens the tables and writes the text boxes and both
' grids back, so the grids must already hold the layout the loader builds. Both routines switch
' work areas with sx_Select and select the scanned table again before each sx_Go or sx_Skip.
Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These description boxes pair with the code text boxes, and LoadContiPredefinitiFA fills each
    ''' one with the trimmed description that the lookup returns for its code.
    ''' </summary>
    Public WithEvents txtDeskPagamento As System.Windows.Forms.TextBox
    Public WithEvents txtDeskIVADIFF_ACQ As System.Windows.Forms.TextBox
    Public WithEvents txtDeskIVA_ACQ As System.Windows.Forms.TextBox
    Public WithEvents txtDeskCostoPred As System.Windows.Forms.TextBox
    Public WithEvents txtDeskClienteCEE As System.Windows.Forms.TextBox
    Public WithEvents txtDeskTransFARC As System.Windows.Forms.TextBox
    Public WithEvents txtDeskClienteFARC As System.Windows.Forms.TextBox
    Public WithEvents txtDeskTransCEE As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Returns 0 when all eight required code boxes are filled after loading, and 99 when any of
    ''' them is empty, which also sets _validationFailed, or when an exception is caught.
    ''' </summary>
    Private Function LoadContiPredefinitiFA() As Integer
        Dim strCod As String
        Dim strDesk As String
        Dim strCodAux As String
        Dim strDeskConto As String
        Dim strDeskConto2 As String
        Dim strDeskConto3 As String
        Dim strDeskConto4 As String

        Dim intI As Integer

        Dim blnAggiungiContiPredFA As Boolean

        Dim strCodConto1 As String
        Dim strCodConto2 As String
        Dim strCodConto3 As String
        Dim strCodConto4 As String

        Dim strCodModPag As String

        Dim strCodIVA As String
        Dim strDeskIVA As String
        Dim strNatura As String

        Dim intPos As Integer

        ' This 0 stays unless the empty-code check or the Catch block sets 99.
        LoadContiPredefinitiFA = 0

        Try

            SetWaitCursor("")

            strDeskConto = ""

            ' Set to True when any scanned record has a blank payment code; after all tables are
            ' closed, it triggers the write-back.
            blnAggiungiContiPredFA = False

            _validationFailed = False

            ' The grid is hidden and read-only while loading. It is switched back at the end, and
            ' also when an exception is thrown.
            DGW_ABB_ALIQIVA.EditMode = DataGridViewEditMode.EditProgrammatically
            DGW_ABB_ALIQIVA.Visible = False

            Data.BatchRunner.OpenReportOutputTextTable("", True)
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            Data.BatchRunner.OpenReportAmountColumnTable("", True)

            ' Record 1 holds the default codes, and its fields fill the eight code text boxes
            ' below.
            Apollo.ApolloAPI.sx_Go(1)

            'CARICO CONTO COSTO PREDEFINITO
            txtCodCostoPred.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1000932)).Trim

            'CARICO CONTO IVA ACQUISTI PREDEFINITO
            txtCodIVAACQ.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1000954)).Trim

            'CARICO CONTO  IVA DI DIFFERENZ ACQUISTI PREDEFINITO
            txtCodIVADIFF_ACQ.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1000966)).Trim

            'CARICO CONTO DI PAGAMENTO PREDEFINITO
            txtCodPagamento.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1000990)).Trim

            txtCodClienteCEE.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410398)).Trim

            txtCodTransCEE.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410442)).Trim

            txtCodClienteFARC.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410482)).Trim

            txtCodTransFARC.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410504)).Trim

            ' Every record from 1 onward is visited. Record 1 is only read here, and record n (n ≥
            ' 2) becomes gridModPag row n - 2, so record 3 goes to row 1.
            intI = 0

            Do While True

                intI = intI + 1

                Apollo.ApolloAPI.sx_Go(intI)

                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If

                strCodModPag = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1000990)).Trim

                ' The lookup runs against the tertiary table, so that area is selected before
                ' FindRecord. LastIndexFifth is selected again at the end of each pass so the next
                ' sx_Go moves through the scanned table.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)

                ' strCodConto1 is reset to the same string-table value on each pass, so every row
                ' starts from that value and not from the previous record's result.
                strCodConto1 = Resources2.StringTable.GetString2(480)
                strCodConto2 = Resources2.StringTable.GetString2(480)


                ' A blank payment code falls back to the default payment box and marks the table
                ' for write-back.
                If strCodModPag.Trim = "" Then
                    strCodModPag = txtCodPagamento.Text
                    blnAggiungiContiPredFA = True
                End If

                If strCodModPag <> "" Then

                    strCod = strCodModPag
                    strDesk = strCod

                    ' strCodConto1 is passed to the lookup as its third argument and then written
                    ' to column 2 of the row, beside the payment code in column 1.
                    Call CodeUtils.RecordLookup.FindRecord(strCod, strDesk, strCodConto1, False)

                End If

                'riga a video per la griglia modalità pagamento
                If intI > 1 Then
                    ' gridModPag must already have enough rows, because row intI - 2 is written
                    ' directly without adding rows.
                    With gridModPag
                        .TextMatrix(intI - 2, 1) = strCodModPag
                        .TextMatrix(intI - 2, 2) = strCodConto1
                    End With
                End If


                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexFifth)

            Loop

            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexFifth)

            ' The scanned table is closed before the VAT table is opened.
            Apollo.ApolloAPI.sx_Close()

            'cancello array codici iva 
            _ivaAccountMappings.Clear()

            ' The VAT table is read from record 1 to end of file. gridAliqCosti is sized to the
            ' record count first so every record has a row, and rows with a blank VAT code are
            ' removed afterwards.
            Call Data.BatchRunner.OpenReportDateColumnTable("", True)

            Apollo.ApolloAPI.sx_Go(1)

            intPos = Apollo.ApolloAPI.sx_RecCount()

            gridAliqCosti.RowCount = intPos

            ' intPos is the grid row and advances for every record, including records with a blank
            ' VAT code.
            intPos = 0

            Do While Not Apollo.ApolloAPI.sx_Eof()
                'Carico griglie ALIQ IVA/CONTI

                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
                strCodIVA = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135564))
                strDeskIVA = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135572)).Trim
                strCodAux = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30632)).Trim
                strNatura = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(88096))

                ' Each VAT code has four account codes. They go into the odd grid columns 1, 3, 5
                ' and 7, their looked-up descriptions go into the even columns 2, 4, 6 and 8, and
                ' the VAT code goes into column 0.
                strCodConto1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1001010)).Trim
                strCodConto2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1001032)).Trim
                strCodConto3 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1001054)).Trim
                strCodConto4 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1001076)).Trim

                If strCodIVA.Trim <> "" Then

                    'per evitare errori quando id codice iva non è popolato
                    Dim temp As New strcCodIVACodCONTI

                    temp.strCodIVA = strCodIVA
                    temp.strDeskIVA = strDeskIVA
                    temp.strNatura = strNatura
                    temp.strCodConto1 = strCodConto1
                    temp.strCodConto2 = strCodConto2
                    temp.strCodConto3 = strCodConto3
                    temp.strCodConto4 = strCodConto4

                    ' Only records with a non-blank VAT code enter _ivaAccountMappings, and the
                    ' code and nature are stored untrimmed, as read.
                    _ivaAccountMappings.Add(temp)

                End If

                ' These are cleared for each record so that a lookup which leaves its output
                ' untouched shows an empty description instead of the previous record's text.
                strDeskConto = ""
                strDeskConto2 = ""
                strDeskConto3 = ""
                strDeskConto4 = ""

                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)

                strCod = strCodConto1
                strDesk = strCodConto1
                Call CodeUtils.RecordLookup.FindRecord(strCod, strDesk, strDeskConto, False)
                strCod = strCodConto2
                strDesk = strCodConto2
                Call CodeUtils.RecordLookup.FindRecord(strCod, strDesk, strDeskConto2, False)
                strCod = strCodConto3
                strDesk = strCodConto3
                Call CodeUtils.RecordLookup.FindRecord(strCod, strDesk, strDeskConto3, False)
                strCod = strCodConto4
                strDesk = strCodConto4
                Call CodeUtils.RecordLookup.FindRecord(strCod, strDesk, strDeskConto4, False)

                With gridAliqCosti
                    .TextMatrix(intPos, 0) = strCodIVA.Trim
                    .TextMatrix(intPos, 1) = strCodConto1
                    .TextMatrix(intPos, 2) = strDeskConto
                    .TextMatrix(intPos, 3) = strCodConto2
                    .TextMatrix(intPos, 4) = strDeskConto2
                    .TextMatrix(intPos, 5) = strCodConto3
                    .TextMatrix(intPos, 6) = strDeskConto3
                    .TextMatrix(intPos, 7) = strCodConto4
                    .TextMatrix(intPos, 8) = strDeskConto4

                    intPos = intPos + 1
                End With

                ' The VAT area is selected again before sx_Skip so the skip advances the VAT table
                ' and not the lookup table.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
                Apollo.ApolloAPI.sx_Skip(1)
            Loop

            Apollo.ApolloAPI.sx_Close()

            With gridAliqCosti
                ' Rows with a blank column 0 are removed, and the index advances only when a row
                ' stays, because RemoveItem moves the next row into the same index. For example,
                ' with codes "A", "" and "B", row 1 is removed, "B" moves to row 1 and is checked
                ' on the next pass, and two rows remain.
                intI = 0
                Do While intI <= .RowCount - 1
                    If .TextMatrix(intI, 0).Trim = "" Then
                        .RemoveItem(intI)
                    Else
                        intI = intI + 1
                    End If
                Loop

            End With

            ' All eight default codes are resolved against the tertiary table. strDeskConto is
            ' reused for each lookup, and its trimmed value is copied into the paired description
            ' box.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)

            'CARICO CONTO COSTO PREDEFINITO
            strCod = txtCodCostoPred.Text
            strDesk = strCod
            Call CodeUtils.RecordLookup.FindRecord(strCod, strDesk, strDeskConto, False)
            txtDeskCostoPred.Text = strDeskConto.Trim

            'CARICO CONTO Iva_ACQ PREDEFINITO
            strCod = txtCodIVAACQ.Text
            strDesk = strCod
            Call CodeUtils.RecordLookup.FindRecord(strCod, strDesk, strDeskConto, False)
            txtDeskIVA_ACQ.Text = strDeskConto.Trim

            'CARICO CONTO Iva_Acq_diff PREDEFINITO
            strCod = txtCodIVADIFF_ACQ.Text
            strDesk = strCod
            Call CodeUtils.RecordLookup.FindRecord(strCod, strDesk, strDeskConto, False)
            txtDeskIVADIFF_ACQ.Text = strDeskConto.Trim

            'CARICO CONTO PAGAMENTO PREDEFINITO
            strCod = txtCodPagamento.Text
            strDesk = strCod
            Call CodeUtils.RecordLookup.FindRecord(strCod, strDesk, strDeskConto, False)
            txtDeskPagamento.Text = strDeskConto.Trim

            'CARICO CONTO CLIENTE CEE PREDEFINITO
            strCod = txtCodClienteCEE.Text
            strDesk = strCod
            Call CodeUtils.RecordLookup.FindRecord(strCod, strDesk, strDeskConto, False)
            txtDeskClienteCEE.Text = strDeskConto.Trim

            'CARICO CONTO TRANSITORIO CEE PREDEFINITO
            strCod = txtCodTransCEE.Text
            strDesk = strCod
            Call CodeUtils.RecordLookup.FindRecord(strCod, strDesk, strDeskConto, False)
            txtDeskTransCEE.Text = strDeskConto.Trim

            'CARICO CONTO CLIENTE FARC PREDEFINITO
            strCod = txtCodClienteFARC.Text
            strDesk = strCod
            Call CodeUtils.RecordLookup.FindRecord(strCod, strDesk, strDeskConto, False)
            txtDeskClienteFARC.Text = strDeskConto.Trim

            'CARICO CONTO TRANSITORIO FARC PREDEFINITO
            strCod = txtCodTransFARC.Text
            strDesk = strCod
            Call CodeUtils.RecordLookup.FindRecord(strCod, strDesk, strDeskConto, False)
            txtDeskTransFARC.Text = strDeskConto.Trim

            ' All tables are closed before the write-back because RegistraContiPredefinitiFA opens
            ' its own.
            Call Apollo.ApolloAPI.sx_CloseAll()

            'AGGIUNGO LE INFORMAZIONI SU FATTURA ELETTRONICA IMPORTAZIONE
            If blnAggiungiContiPredFA = True Then
                Call RegistraContiPredefinitiFA()
            End If

            ' When the cost code is still empty, record 1's cost field is set to a string-table
            ' value. The text box itself stays empty, so the check below still colours it and
            ' returns 99.
            If txtCodCostoPred.Text = "" Then

                If Data.BatchRunner.OpenReportAmountColumnTable(Resources2.StringTable.GetString2(70), True) Then

                    Apollo.ApolloAPI.sx_Go(1)

                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1000932), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(44588)))

                    Apollo.ApolloAPI.sx_Close()

                End If

            End If

            'TXT MODPAG
            If txtCodPagamento.Text.Trim = "" Then
                ' Each empty code box is coloured salmon and each filled one white, so the user
                ' can see which default is missing.
                txtCodPagamento.BackColor = Color.Salmon
            Else
                txtCodPagamento.BackColor = Color.White
            End If

            If txtCodCostoPred.Text.Trim = "" Then
                txtCodCostoPred.BackColor = Color.Salmon
            Else
                txtCodCostoPred.BackColor = Color.White
            End If

            If txtCodIVAACQ.Text.Trim = "" Then
                txtCodIVAACQ.BackColor = Color.Salmon
            Else
                txtCodIVAACQ.BackColor = Color.White
            End If

            If txtCodIVADIFF_ACQ.Text.Trim = "" Then
                txtCodIVADIFF_ACQ.BackColor = Color.Salmon
            Else
                txtCodIVADIFF_ACQ.BackColor = Color.White
            End If

            If txtCodClienteCEE.Text.Trim = "" Then
                txtCodClienteCEE.BackColor = Color.Salmon
            Else
                txtCodClienteCEE.BackColor = Color.White
            End If

            If txtCodTransCEE.Text.Trim = "" Then
                txtCodTransCEE.BackColor = Color.Salmon
            Else
                txtCodTransCEE.BackColor = Color.White
            End If

            If txtCodClienteFARC.Text.Trim = "" Then
                txtCodClienteFARC.BackColor = Color.Salmon
            Else
                txtCodClienteFARC.BackColor = Color.White
            End If

            If txtCodTransFARC.Text.Trim = "" Then
                txtCodTransFARC.BackColor = Color.Salmon
            Else
                txtCodTransFARC.BackColor = Color.White
            End If

            ' Any single empty code shows the message, switches to tab index 3, sets
            ' _validationFailed and returns 99. Execution then continues, so the grid below is
            ' still made editable and visible.
            If txtCodPagamento.Text.Trim = "" Or txtCodCostoPred.Text.Trim = "" Or txtCodIVAACQ.Text.Trim = "" Or
               txtCodIVADIFF_ACQ.Text.Trim = "" Or txtCodClienteCEE.Text.Trim = "" Or txtCodTransCEE.Text.Trim = "" Or
               txtCodClienteFARC.Text.Trim = "" Or txtCodTransFARC.Text.Trim = "" Then

                MsgBox(Resources2.StringTable.GetString2(1001098), vbCritical, Resources2.StringTable.GetString2(2244))
                tabControlMain.SelectedIndex = 3
                _validationFailed = True
                LoadContiPredefinitiFA = 99
                Me.Refresh()

            End If

            DGW_ABB_ALIQIVA.EditMode = DataGridViewEditMode.EditOnKeystroke
            DGW_ABB_ALIQIVA.Visible = True

        Catch ex As Exception
            ' An exception closes the open tables, shows the grid again, shows its message and returns 99.
            Call Apollo.ApolloAPI.sx_CloseAll()
            DGW_ABB_ALIQIVA.EditMode = DataGridViewEditMode.EditOnKeystroke
            DGW_ABB_ALIQIVA.Visible = True
            MsgBox(ex.Message, vbCritical, Resources2.StringTable.GetString2(1001352))
            LoadContiPredefinitiFA = 99
        End Try
    End Function

    'AGGIUNGO LE INFORMAZIONI SU FATTURA ELETTRONICA IMPORTAZIONE
    Private Sub RegistraContiPredefinitiFA()

        Dim strPag As String

        ' Writes the eight code boxes into record 1 of the settings table and the gridModPag
        ' payment codes into records 2 onward. It also writes the four account codes of each
        ' gridAliqCosti row into the VAT-table record with the same code.
        Try

            If Data.BatchRunner.OpenReportAmountColumnTable(Resources2.StringTable.GetString2(70), True) Then

                Apollo.ApolloAPI.sx_Go(1)
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1000932), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodCostoPred.Text))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1000954), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodIVAACQ.Text))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1000966), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodIVADIFF_ACQ.Text))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1000990), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodPagamento.Text))

                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410398), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodClienteCEE.Text))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410442), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodTransCEE.Text))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410482), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodClienteFARC.Text))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410504), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodTransFARC.Text))

                'MODIFICA INTERO PER SINGOLA RIGA MODALITà PAGAMENTO multiplo 
                Dim intA As Integer = 1
                ' Record intA takes gridModPag row intA - 2, matching how the loader filled it. At
                ' end of file, blank records are appended while intA ≤ 25. For example, a table
                ' with 3 records gets records 4 to 25 appended and rows 0 to 23 written. The loop
                ' stops at the first end of file past record 25.
                Do While True
                    intA = intA + 1

                    Apollo.ApolloAPI.sx_Go(intA)

                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then

                        If intA <= 25 Then
                            Apollo.ApolloAPI.sx_AppendBlank()

                            Apollo.ApolloAPI.sx_Go(intA)

                            ' If positioning still fails after the append, the message is shown
                            ' but the replace below still runs on the current position.
                            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                                MsgBox(Resources2.StringTable.GetString2(1001400), vbCritical, Resources2.StringTable.GetString2(1720))
                            End If
                        Else
                            Exit Do
                        End If

                    End If

                    strPag = gridModPag.TextMatrix(intA - 2, 1).Trim
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1000990), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(strPag))
                Loop

                Apollo.ApolloAPI.sx_Close()

            End If

            'MODIFICA/AGGIUNTA INTERO PER SINGOLA RIGA ARRAY CODICICONTO RELATIVO AL  CODICE IVA 

            If Data.BatchRunner.OpenReportDateColumnTable(Resources2.StringTable.GetString2(70), True) Then

                With gridAliqCosti
                    ' Rows with a blank VAT code are skipped.
                    For intA As Integer = 0 To .RowCount - 1

                        Dim strCodIVA As String = .TextMatrix(intA, 0).Trim
                        Dim strCodConto1 As String = .TextMatrix(intA, 1).Trim
                        Dim strCodConto2 As String = .TextMatrix(intA, 3).Trim
                        Dim strCodConto3 As String = .TextMatrix(intA, 5).Trim
                        Dim strCodConto4 As String = .TextMatrix(intA, 7).Trim
                        If strCodIVA <> "" Then

                            ' Scans from record 1 for the first record whose trimmed VAT code
                            ' equals the row's code. Only that record's four account fields are
                            ' replaced, and a code with no matching record writes nothing.
                            Dim intB As Integer = 1
                            Do While True
                                Apollo.ApolloAPI.sx_Go(intB)

                                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                                    Exit Do
                                End If
                                Dim strCodIvaFile As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135564)).Trim
                                If strCodIVA = strCodIvaFile Then
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1001010), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(strCodConto1))
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1001032), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(strCodConto2))
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1001054), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(strCodConto3))
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1001076), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(strCodConto4))
                                    Exit Do

                                End If
                                intB = intB + 1

                            Loop

                        End If

                    Next

                End With

                Apollo.ApolloAPI.sx_Close()

            End If


        Catch EX As Exception
            ' Closes only the current table and shows the message. Nothing is returned, so
            ' LoadContiPredefinitiFA goes on with its own checks after this call.
            Apollo.ApolloAPI.sx_Close()
            MsgBox(EX.Message, vbCritical, Resources2.StringTable.GetString2(1001494))
        End Try

    End Sub


End Class
End Namespace
