' Resets the invoice entry form to a blank state and loads its descriptions and register counters
' through the Apollo table API. ResetFormFields clears the FlexFA, FlexFV and FlexGC grids and the
' masked fields. It then looks up the customer and both VAT codes, failing early if a code is not
' found. ReadSelectionAndClose derives the next account number in CurrentNumber.
' PrepareRegistration resolves the purchase and sales register numbers and computes the next
' protocol texts ProtIvaText0 and ProtIvaText1. Each table step selects or opens a work area,
' moves to a record, reads a field and closes, so the calls must keep that order.
Imports CodeUtils
Imports Data
Imports Formatting
Imports ModeRouting
Imports SessionState

Namespace InvoiceEntry
Partial Friend Class InvoiceEntryForm
    Inherits Form

    Private Sub ResetFormFields()
        CombinedDescription = ""
        _fiscalCode = ConfigValue2
        _salesVatCode = ConfigValue1
        _deskState = ""
        _decimalSeparator = ""
        Dim vv As String
        Dim v1 As String
        Dim v2 As String
        Dim i As Integer
        ' Every row of both grids gets column 6 set to "TC"; rows 0 to 4 are set again below
        ' according to IsAutoSave.
        For i = 0 To FlexFA.RowCount - 1
            FlexFA.TextMatrix(i, 0) = ""
            FlexFA.TextMatrix(i, 1) = ""
            FlexFA.TextMatrix(i, 2) = ""
            FlexFA.TextMatrix(i, 3) = ""
            FlexFA.TextMatrix(i, 4) = ""
            FlexFA.TextMatrix(i, 5) = ""
            FlexFA.TextMatrix(i, 6) = "TC"
        Next i
        For i = 0 To FlexFV.RowCount - 1
            FlexFV.TextMatrix(i, 0) = ""
            FlexFV.TextMatrix(i, 1) = ""
            FlexFV.TextMatrix(i, 2) = ""
            FlexFV.TextMatrix(i, 3) = ""
            FlexFV.TextMatrix(i, 4) = ""
            FlexFV.TextMatrix(i, 5) = ""
            FlexFV.TextMatrix(i, 6) = "TC"
        Next i
        mskConto.Text = ""
        mskDeskConto.Text = ""
        mskTotFattura.Text = ""
        mskNumFT.Text = ""
        mskDeskOp.Text = "PRIMA NOTA FATTURE DOCUMENTI" & Space(40)

        lblPeriodoIVA.Text = AppState.DisplayFooterText & " [" & AppState.FiscalYearText
        txtTypeDoc.Text = DefaultDocType
        mskTotFattura.MaxNumber = Convert.ToInt64(AppState.Increment)
        mskTotFattura.MinNumber = Convert.ToInt64(AppState.FiscalYearStart)

        txtTotMaskFV.MaxNumber = Convert.ToInt64(AppState.Increment)
        txtTotMaskFV.MinNumber = Convert.ToInt64(AppState.FiscalYearStart)
        ' The protocol texts and CurrentNumber are cleared only when no operation mode is active,
        ' so a running mode keeps its counters.
        If OperationMode = "" Then
            ProtIvaText0 = ""
            ProtIvaText1 = ""
            CurrentNumber = ""
        End If
        Dim J As Integer
        ' Rows 0 to 4 are addressed directly, so each grid needs at least five rows. With
        ' IsAutoSave true those rows show "IVA" instead of "TC".
        For J = 0 To 4
            If AppState.IsAutoSave = True Then
                FlexFA.TextMatrix(J, 6) = "IVA"
                FlexFV.TextMatrix(J, 6) = "IVA"
            Else
                FlexFA.TextMatrix(J, 6) = "TC"
                FlexFV.TextMatrix(J, 6) = "TC"
            End If
        Next
        AppState.chiudidb = 2
        FlexFV.TextMatrix(0, 0) = ConfigValue7

        FlexGC.TextMatrix(0, 0) = txtCodCliente.Text.Trim
        FlexGC.TextMatrix(1, 0) = ConfigValue7
        ' If the table cannot be opened, all work areas are closed and the method returns with the
        ' lookups and dates left unset.
        If BatchRunner.OpenReportTertiaryTable("", True) = False Then Apollo.ApolloAPI.sx_CloseAll() : Exit Sub
        vv = txtCodCliente.Text
        v1 = vv
        ' v1 starts as the code and v2 empty. The code then treats a blank v1 after FindRecord as
        ' a failed lookup and takes v2 as the description.
        v2 = ""
        RecordLookup.FindRecord(vv, v1, v2, True)
        txtDeskCliente.Text = v2
        FlexGC.TextMatrix(0, 1) = v2
        If Trim(v1) = "" Then
            Apollo.ApolloAPI.sx_CloseAll()
            QuickMastro.MsgBoxOverrides.MsgBox("Codice cliente non corretto.", MsgBoxStyle.Information, "Aggiornamento prima nota")
            Exit Sub
        End If
        vv = FlexFV.TextMatrix(0, 0)
        v1 = vv
        v2 = ""
        RecordLookup.FindRecord(vv, v1, v2, True)
        ' The row description is saved here because v2 is overwritten by the two VAT lookups. It
        ' reaches the grids only after those checks pass.
        Dim rowDesc As String = v2
        txtCodIVAACQ.Text = _fiscalCode
        RecordLookup.FindRecord(_fiscalCode, v1, v2, True)
        txtDeskIVAACQ.Text = v2

        txtCodIVAVEN.Text = _salesVatCode
        RecordLookup.FindRecord(_salesVatCode, v1, v2, True)
        txtDeskIVAVEN.Text = v2

        Apollo.ApolloAPI.sx_Close()
        ' This test reads v1 as left by the last lookup, the sales VAT code one.
        If Trim(v1) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox("Codice IVA non corretto.", MsgBoxStyle.Information, "Aggiornamento prima nota")
            Apollo.ApolloAPI.sx_CloseAll()
            Exit Sub
        End If
        FlexFV.TextMatrix(0, 1) = rowDesc
        FlexGC.TextMatrix(1, 1) = rowDesc

        DateText = AppState.LastRunStamp
        DocumentDate = AppState.LastRunStamp
        txtDataIVA.Text = AppState.LastRunStamp
        mskDataDoc.Text = DocumentDate
        mskDataReg.Text = DateText
        lblTipoDoc.Text = "Fatture Acquisto/Vendita"

        StatusBar1.Items(6).Text = ""
        ' Rebuilds the IVA date from the stamp. For a stamp "12/03/2024", gg is "03" and aa2 is
        ' "24", so txtDataIVA becomes "12/03/24".
        Dim gg As String = Val(Mid(DocumentDate, 4, 2)).ToString("00")
        Dim aa2 As String = (Mid(DocumentDate, 9, 2))
        txtDataIVA.Text = Mid(AppState.LastRunStamp, 1, 3) & gg & "/" & aa2
    End Sub

    ''' <summary>
    ''' Reads NUMERAZIONE from the last record of the numbering table, normalises it, then
    ''' increments it within limits. The result goes into CurrentNumber for the next account.
    ''' </summary>
    Private Sub ReadSelectionAndClose()
        Dim partitario As String = ""
        BatchRunner.OpenNumbering("", True)
        Apollo.ApolloAPI.sx_GoBottom()
        'NUMERAZIONE AUTOMATICA CONTI
        Dim vv As String
        vv = Apollo.ApolloAPI.sx_GetString("NUMERAZIONE")
        partitario = AmountFormatter.NormalizeTextSafe(vv)
        Apollo.ApolloAPI.sx_Close()
        CurrentNumber = AmountFormatter.IncrementWithLimits(partitario)
        If CurrentNumber = "5.1.10.01" Then
            Visible = False
            Close()
        End If
    End Sub

    Private Sub CopyTotalFromButton(sender As Object, e As EventArgs) Handles btnTotaleDinamico.Click
        ' Strips a marker and the "Totale a Debito:" label from the caption, so the rest of the
        ' text becomes the invoice total.
        Dim d As String = btnTotaleDinamico.Text.Replace("Ö-Ñ", "").Replace("Totale a Debito:", "")
        mskTotFattura.Text = d
    End Sub

    ''' <summary>
    ''' Clears the grids, then runs the same sequence twice, once for the purchase register and once
    ''' for the sales register. Each pass resolves the register number, opens its table and stores
    ''' the next protocol number.
    ''' </summary>
    Private Sub PrepareRegistration()
        Dim pp As String = ""
        Dim pt As String = ""
        Dim ss As String = ""
        Dim rv As Integer
        Dim nr As String = ""
        lblPartitaIVA.Text = "Partita Iva "
        btnTotaleDinamico.Text = "Totale Dinamico"
        txtAnnoFatRif.Text = ""
        frameElenchi.Visible = False
        FlexFA.DefaultCellStyle.ForeColor = Color.Black
        Dim a As Integer
        For a = 0 To FlexFA.RowCount - 1
            ' Each CellBack call covers a single cell, so columns 0, 2, 3 and 5 of every FlexFA
            ' row get the panel colour.
            FlexFA.CellBack(a, 0, a, 0) = AppState.PanelBackColor
            FlexFA.CellBack(a, 2, a, 2) = AppState.PanelBackColor
            FlexFA.CellBack(a, 3, a, 3) = AppState.PanelBackColor
            FlexFA.CellBack(a, 5, a, 5) = AppState.PanelBackColor
        Next
        FlexGC.TextMatrix(0, 3) = ""
        For a = 1 To FlexGC.RowCount - 1
            FlexGC.TextMatrix(a, 3) = ""
            FlexGC.TextMatrix(a, 4) = ""
        Next
        For a = 0 To FlexFV.RowCount - 1
            FlexFV.TextMatrix(a, 0) = ""
            FlexFV.TextMatrix(a, 1) = ""
            FlexFV.TextMatrix(a, 2) = ""
            FlexFV.TextMatrix(a, 3) = ""
            FlexFV.TextMatrix(a, 4) = ""
            FlexFV.TextMatrix(a, 5) = ""
            FlexFV.TextMatrix(a, 6) = "TC"
        Next
        txtDeskFV.Text = ""
        txtTotMaskFV.Text = ""
        For a = 0 To FlexGC.RowCount - 1
            FlexGC.TextMatrix(a, 2) = ""
            FlexGC.TextMatrix(a, 3) = ""
            FlexGC.TextMatrix(a, 4) = ""
        Next
        FlexGC.TextMatrix(2, 0) = ""
        FlexGC.TextMatrix(2, 1) = ""
        Dim numr As String = ""
        Dim numr2 As String = ""
        Dim rv2 As String = ""
        ' A trailing "\", "/A" or "/B" on the default document type picks the register suffix.
        ' With none of these, nr stays "FT.PASSIVE.".
        If DefaultDocType.Trim.EndsWith("\") Then rv2 = "\"
        If DefaultDocType.Trim.EndsWith("/A") Then rv2 = "/A"
        If DefaultDocType.Trim.EndsWith("/B") Then rv2 = "/B"
        nr = Trim("FT.PASSIVE." & rv2)
        NextDebitNumber = 0
        ModeRouter.ParseModeCode(nr, NextDebitNumber)
        ' If ParseModeCode leaves the number at 0, the purchase register is treated as not
        ' configured. The message is shown and no protocol is computed.
        If NextDebitNumber = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox("Errore configurazione PARAMETRI: NUMERAZIONE REG. IVA campi mancanti. Verifica parametri, prego. ", MsgBoxStyle.Information, "Aggiornamento prima nota")
        Else
            ModeRouter.ApplyMode(NextDebitNumber, rv, "")
            ' An ApplyMode result of 3 aborts the whole preparation after closing all work areas.
            If rv = 3 Then Apollo.ApolloAPI.sx_CloseAll() : Exit Sub
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_GoBottom()
            ' When the register table is at end of file, the counter comes from the record count
            ' chosen by the register number, minus one. For example, RR.RECORD 42 gives pp "41",
            ' numr "NUMERAZIONE REG.IVA42" and a protocol of 42.
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                BatchRunner.RunUnorderedBatch("", True)
                Apollo.ApolloAPI.sx_Go(1)
                Select Case NextDebitNumber
                    Case 17
                        pp = Trim(Str(Apollo.ApolloAPI.sx_GetInteger("RR.RECORD") - 1))
                    Case 18
                        pp = Trim(Str(Apollo.ApolloAPI.sx_GetInteger("CC.RECORD") - 1))
                    Case 19
                        pp = Trim(Str(Apollo.ApolloAPI.sx_GetInteger("TT.RECORD") - 1))
                    Case 20
                        pp = Trim(Str(Apollo.ApolloAPI.sx_GetInteger("CP.RECORD") - 1))
                End Select
                Apollo.ApolloAPI.sx_Close()
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                numr = "NUMERAZIONE REG.IVA" & Trim(Str(Val(pp) + 1))
            Else
                ' Otherwise the last record's MIO NUMERO field holds the last protocol used, and
                ' numr stays empty.
                ss = Apollo.ApolloAPI.sx_GetString("MIO NUMERO")
                pp = AmountFormatter.NormalizeText(ss)
            End If
            Apollo.ApolloAPI.sx_Close()

            ' The next purchase protocol is the last number plus one, formatted with
            ' CounterFormat.
            ProtIvaText0 = (Val(pp) + 1).ToString(AppState.CounterFormat)
        End If
        ' The label shows the register number minus HeaderRowHeight.
        lblRegIVA_0.Text = NextDebitNumber - AppState.HeaderRowHeight
        rv2 = ""
        If DefaultDocType.Trim.EndsWith("\") Then rv2 = "\"
        If DefaultDocType.Trim.EndsWith("/A") Then rv2 = "/A"
        If DefaultDocType.Trim.EndsWith("/B") Then rv2 = "/B"
        nr = Trim("FT.ACTIVE." & rv2)
        NextCreditNumber = 0
        ModeRouter.ParseModeCode(nr, NextCreditNumber)
        ' Sales register pass: the same as the purchase pass, with register numbers 21 to 24
        ' choosing the record count field.
        If NextCreditNumber <> 0 Then
            ModeRouter.ApplyMode(NextCreditNumber, rv, "")
            If rv = 3 Then Apollo.ApolloAPI.sx_CloseAll() : Exit Sub
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_GoBottom()
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                BatchRunner.RunUnorderedBatch("", True)
                Apollo.ApolloAPI.sx_Go(1)
                Select Case NextCreditNumber
                    Case 21
                        pt = Trim(Str(Apollo.ApolloAPI.sx_GetInteger("RR.RECORD") - 1))
                    Case 22
                        pt = Trim(Str(Apollo.ApolloAPI.sx_GetInteger("CC.RECORD") - 1))
                    Case 23
                        pt = Trim(Str(Apollo.ApolloAPI.sx_GetInteger("TT.RECORD") - 1))
                    Case 24
                        pt = Trim(Str(Apollo.ApolloAPI.sx_GetInteger("CP.RECORD") - 1))
                End Select
                Apollo.ApolloAPI.sx_Close()
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                Apollo.ApolloAPI.sx_Close()
                numr2 = "NUMERAZIONE REG.IVA" & Trim(Str(Val(pt) + 1))
            Else
                ss = Apollo.ApolloAPI.sx_GetString("MIO NUMERO")
                pt = AmountFormatter.NormalizeText(ss)
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                Apollo.ApolloAPI.sx_Close()
            End If
            ProtIvaText1 = (Val(pt) + 1).ToString(AppState.CounterFormat)
            ' The message appears if either pass took the end-of-file branch. It quotes the
            ' numbering texts built from the two record counts.
            If numr <> "" Or numr2 <> "" Then
                QuickMastro.MsgBoxOverrides.MsgBox("Errore configurazione PARAMETRI: NUMERAZIONE REG. IVA dalla/odal  " & numr & " alla/al " & numr2 & " . Verifica parametri, prego. ", MsgBoxStyle.Information, "Aggiornamento prima nota")
            End If
        Else
            QuickMastro.MsgBoxOverrides.MsgBox("Errore configurazione PARAMETRI: NUMERAZIONE REG. IVA campi mancanti. Verifica parametri, prego. ", MsgBoxStyle.Information, "Aggiornamento prima nota")
        End If
        ' The label is set even when the sales register number stayed 0.
        lblRegIVA_1.Text = NextCreditNumber - AppState.HeaderRowHeight
    End Sub

End Class
End Namespace
