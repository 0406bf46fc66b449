' Two private routines of the invoice form. ResetForm puts the purchase and sales grids, the
' masked fields, the VAT account codes and the date fields back to their starting values, and
' fills in account descriptions through RecordLookup.FindRecord. LoadFromApolloAndClose reads the
' last captured record, passes one value through AmountFormatter, and closes the form when the
' result matches a status string. ResetForm opens a table through BatchRunner before its lookups,
' and every exit after that point calls sx_Close or sx_CloseAll. Both routines read and write
' form-level state such as ExitStatus and SessionState.AppState.
Imports Apollo.ApolloAPI
Imports Resources2

Namespace Invoicing12
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Private Sub ResetForm()
        Dim SCODCONTO As String
        Dim SDESKCONTO As String
        Dim SCLI_FOR As String
        Dim i As Integer
        ContoLabel = ""
        DotSeparator = StringTable.GetString2(46)
        PurchaseVatCode = DefaultVatCode
        SecondPurchaseVatCode = DefaultVatCode

        SalesVatCode = DefaultSalesVatCode
        FirstColumnSeparator = StringTable.GetString2(64)
        SecondColumnSeparator = StringTable.GetString2(46)
        ThirdColumnSeparator = StringTable.GetString2(64)
        FourthColumnSeparator = StringTable.GetString2(64)
        FifthColumnSeparator = StringTable.GetString2(46)
        ' Each row of both grids gets the same defaults per column, but only FlexFA also gets
        ' column 7.
        For i = 0 To FlexFA.RowCount - 1
            With FlexFA
                .TextMatrix(i, 0) = StringTable.GetString2(480) : .TextMatrix(i, 1) = StringTable.GetString2(480) : .TextMatrix(i, 2) = StringTable.GetString2(31134) : .TextMatrix(i, 3) = StringTable.GetString2(480) : .TextMatrix(i, 4) = StringTable.GetString2(31134) : .TextMatrix(i, 5) = StringTable.GetString2(480) : .TextMatrix(i, 6) = StringTable.GetString2(1580) : .TextMatrix(i, 7) = StringTable.GetString2(8578)
            End With
        Next
        For i = 0 To FlexFV.RowCount - 1
            With FlexFV
                .TextMatrix(i, 0) = StringTable.GetString2(480) : .TextMatrix(i, 1) = StringTable.GetString2(480) : .TextMatrix(i, 2) = StringTable.GetString2(31134) : .TextMatrix(i, 3) = StringTable.GetString2(480) : .TextMatrix(i, 4) = StringTable.GetString2(31134) : .TextMatrix(i, 5) = StringTable.GetString2(480) : .TextMatrix(i, 6) = StringTable.GetString2(1580)
            End With
        Next
        mskConto.Text = ""
        mskDeskConto.Text = ""
        mskTotFattura.Text = StringTable.GetString2(31134)
        mskNumFT.Text = ""
        mskDeskOp.Text = StringTable.GetString2(483188) & Space(40)

        lblPeriodoIVA.Text = SessionState.AppState.DisplayFooterText & StringTable.GetString2(59918) & SessionState.AppState.FiscalYear
        txtTypeDoc.Text = ContextCode
        ' Both amount fields share the same bounds: the maximum comes from AppState.Increment and
        ' the minimum from MinimumTotal, each converted to Int64.
        mskTotFattura.MaxNumber = Convert.ToInt64(SessionState.AppState.Increment) : mskTotFattura.MinNumber = Convert.ToInt64(SessionState.AppState.MinimumTotal)
        txtTotFV.MaxNumber = Convert.ToInt64(SessionState.AppState.Increment) : txtTotFV.MinNumber = Convert.ToInt64(SessionState.AppState.MinimumTotal)
        ' The customer fields and ExitStatus are cleared only for this one action code; for any
        ' other code they keep their earlier values.
        If ActionCode = StringTable.GetString2(135300) Then
            CustomerName = ""
            CustomerAddress = ""
            CustomerVatCode = ""
            ExitStatus = ""
        End If

        ' This loop overwrites column 6 of rows 0 to 4 in both grids, so the default written above
        ' stays only in rows from index 5 on.
        For iii As Integer = 0 To 4
            If SessionState.AppState.IsAutoSave Then
                FlexFA.TextMatrix(iii, 6) = StringTable.GetString2(8578)
                FlexFV.TextMatrix(iii, 6) = StringTable.GetString2(8578)
            Else
                FlexFA.TextMatrix(iii, 6) = StringTable.GetString2(1580)
                FlexFV.TextMatrix(iii, 6) = StringTable.GetString2(1580)
            End If
        Next
        SessionState.AppState.RowType = 2
        FlexFV.TextMatrix(0, 0) = BlankCellValue
        FlexGC.TextMatrix(0, 0) = txtCodCliente.Text.Trim()
        FlexGC.TextMatrix(1, 0) = BlankCellValue
        ' If the table fails to open, the method calls sx_CloseAll and stops, leaving every field
        ' below unchanged.
        If Data.BatchRunner.OpenReportTertiaryTable("", True) = False Then
            sx_CloseAll()
            Exit Sub
        End If
        ' The customer code goes in as both the first and second arguments, and the description
        ' comes back in SDESKCONTO. A blank SCODCONTO after the call makes the method show a
        ' message and stop.
        SCLI_FOR = txtCodCliente.Text : SCODCONTO = SCLI_FOR : SDESKCONTO = ""
        CodeUtils.RecordLookup.FindRecord(SCLI_FOR, SCODCONTO, SDESKCONTO, True)
        txtDeskCliente.Text = SDESKCONTO
        FlexGC.TextMatrix(0, 1) = SDESKCONTO
        If Trim(SCODCONTO) = "" Then
            sx_CloseAll()
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(499846), vbInformation, StringTable.GetString2(1720))
            Exit Sub
        Else
            ' This lookup uses FlexFV(0,0), which was set to BlankCellValue above, and writes its
            ' description both to FlexFV and to the second row of FlexGC.
            SCLI_FOR = FlexFV.TextMatrix(0, 0) : SCODCONTO = SCLI_FOR : SDESKCONTO = ""
            CodeUtils.RecordLookup.FindRecord(SCLI_FOR, SCODCONTO, SDESKCONTO, True)
            FlexFV.TextMatrix(0, 1) = SDESKCONTO
            FlexGC.TextMatrix(1, 1) = SDESKCONTO
            'conto iva
            CodeUtils.RecordLookup.FindRecord(PurchaseVatCode, SCODCONTO, SDESKCONTO, True)
            txtCodIVAACQ.Text = PurchaseVatCode
            txtDeskIVAACQ.Text = SDESKCONTO
            CodeUtils.RecordLookup.FindRecord(SecondPurchaseVatCode, SCODCONTO, SDESKCONTO, True)
            txtCodIVAACQ2.Text = SecondPurchaseVatCode
            txtDeskIVAACQ2.Text = SDESKCONTO
            CodeUtils.RecordLookup.FindRecord(SalesVatCode, SCODCONTO, SDESKCONTO, True)
            txtCodIVAVEN.Text = SalesVatCode
            txtDeskIVAVEN.Text = SDESKCONTO
            ' The table is closed before the check below, and SCODCONTO at that point holds the
            ' result of the SalesVatCode lookup only.
            sx_Close()
            If Trim(SCODCONTO) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(500236), vbInformation, StringTable.GetString2(1720))
                sx_CloseAll() : Exit Sub
            End If

            ' Both dates come from the same LastRunStamp value, so the document date and the
            ' registration date start out equal.
            RegistrationDate = SessionState.AppState.LastRunStamp 'date registrazione
            DocumentDate = SessionState.AppState.LastRunStamp
            txtDataIVA.Text = SessionState.AppState.LastRunStamp
            mskDataDoc.Text = DocumentDate
            mskDataReg.Text = RegistrationDate
            lblTipoDoc.Text = StringTable.GetString2(499034) : StatusBar1.Items(6).Text = StringTable.GetString2(485102)
            Dim ST1 As String
            Dim ST2 As String
            Dim SMESE As String
            ' Characters 4 and 5 of DocumentDate go through Val and are formatted again, so "05"
            ' becomes the number 5 before formatting. ST2 takes characters 9 and 10 as they are.
            ST1 = Val(Mid$(DocumentDate, 4, 2)).ToString(StringTable.GetString2(498))
            ST2 = Mid(DocumentDate, 9, 2)
            SMESE = Mid(SessionState.AppState.LastRunStamp, 1, 3)
            ' This replaces the value given to txtDataIVA above with the first three characters of
            ' LastRunStamp, then ST1, a separator and ST2.
            txtDataIVA.Text = SMESE & ST1 & StringTable.GetString2(190006) & ST2
        End If
    End Sub

    Private Sub LoadFromApolloAndClose()
        Dim SSTRING As String, SGSCSTANNO As String
        SSTRING = StringTable.GetString2(894)
        ' RunCapture has to run before sx_GoBottom, so that the field read next comes from the
        ' last captured record.
        Data.BatchRunner.RunCapture("", True)
        sx_GoBottom()

        SGSCSTANNO = sx_GetString(StringTable.GetString2(134854))
        SSTRING = Formatting.AmountFormatter.NormalizeTextSafe(SGSCSTANNO)
        ' The table is closed only after the field's value has been copied into SSTRING.
        sx_Close()
        ' IncrementWithLimits sets ExitStatus, and that value decides whether the form closes.
        ExitStatus = Formatting.AmountFormatter.IncrementWithLimits(SSTRING)
        If ExitStatus = StringTable.GetString2(30804) Then
            ' The form is hidden before Close, and both happen only when ExitStatus equals this
            ' one string.
            Me.Visible = False : Me.Close()
        End If
    End Sub

End Class
End Namespace
