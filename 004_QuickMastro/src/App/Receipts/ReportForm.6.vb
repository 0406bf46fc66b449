' Runs a receipts report form over a grid of tickets, where column 0 holds a selection mark and
' the last grid row is handled apart from the others. Enter or a double click opens the current
' row's invoice read-only, F10 shows the row in a frame, F6 deletes the row's records from the
' extra-column table and reloads the grid, and Esc closes the form. ProcessSelectedRecords walks
' the marked rows and looks each one up in the customer and settings tables through the ApolloAPI
' cursor. It adds up their amounts and stamps today's date on the matching extra-column record.
' The customer code box resolves its text through a lookup form, and the two forms exchange values
' through AppState.
Imports Apollo
Imports AccountLookup
Imports AmountTools
Imports ApolloFormatting
Imports Data
Imports InvoiceEntry4
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace App.Receipts
Partial Friend Class ReportForm
    Inherits System.Windows.Forms.Form

    '---------------------------
    '---------------------------
    '-------------------------------------------------

    Private Sub ShowSelectedDetail()

        Dim TestoTastoPremuto As String

        ' Setting Col to 4 makes Text read column 4 of the current row, which holds the invoice
        ' number passed to the invoice form.
        With flexGriglia
            .Col = 4
            ' Val returns 0 for empty or non-numeric text, so rows without a positive number in
            ' that column open nothing.
            If Val(.Text) > 0 Then
                Dim ObjDVers As New InvoiceForm
                ObjDVers.OperationMode = CurrentIndex
                ObjDVers.InvoiceNumber = .Text
                ObjDVers.ReferenceNumber = StringTable.GetString2(28486)
                ' Called before ShowDialog so the invoice form opens as a modal view of an
                ' existing invoice rather than for entry.
                ObjDVers.SoloVisualizza()
                ObjDVers.ShowDialog()
            End If
        End With

        If Val(TestoTastoPremuto) = 0 Then Exit Sub

    End Sub

    Private Sub ValidateCustomerCode(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCodCliente.Validating

        Dim pzCod As String

        ' A blank box exits early, so the description box keeps whatever it already shows.
        pzCod = Trim(txtCodCliente.Text)
        If pzCod = "" Then
            Exit Sub
        Else
            pzCod = Replace(pzCod, StringTable.GetString2(1308), StringTable.GetString2(480))
            '-----------------------------------
            Dim PzMovER As New AccountLookupForm
            ' AppState is the channel to AccountLookupForm: these values set up the search, and
            ' the form writes the chosen code and description back into the same fields.
            AppState.CurrentCode = pzCod
            AppState.CurrentDescription = StringTable.GetString2(30560)
            AppState.ExactMatch = False
            AppState.SearchMode = StringTable.GetString2(16796)
            AppState.SearchKey1 = StringTable.GetString2(16802)
            AppState.SearchKey2 = StringTable.GetString2(16796)
            AppState.SearchKey3 = StringTable.GetString2(16796)
            AppState.SearchKey4 = StringTable.GetString2(16796)
            AppState.SearchKey5 = StringTable.GetString2(16796)
            AppState.SearchKey6 = StringTable.GetString2(16796)
            AppState.SearchKey7 = StringTable.GetString2(16796)
            PzMovER.ActionCode = StringTable.GetString2(58)
            ' The dialog only opens when the direct lookup returns an empty string and the
            ' description still equals the value set above, that is, when no match filled it in;
            ' otherwise the lookup's result is used without user interaction.
            If PzMovER.LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                    PzMovER.ShowDialog(Me)
                End If
            End If
            ' The code and description are copied back after closing whether or not a dialog was
            ' shown, so an abandoned search leaves the values the lookup last put in AppState.
            PzMovER.Close()
            txtCodCliente.Text = AppState.CurrentCode
            txtDeskCliente.Text = AppState.CurrentDescription
            '-------------------------------------
        End If
    End Sub

    Public Sub ProcessSelectedRecords()

        Dim VersDalleOre, VersAlleOre, VersDalleOreCAS, VersAlleOreCAS, VersDalleOreOrd, VersAlleOreOrd As String
        Dim DivisaCliente, ImportoCliente As String
        Dim Formattatore As New DateFormatter

        ' Record 1 of the table this batch opens is read as a settings record; its DACASS value is
        ' kept aside so each row can start again from it.
        BatchRunner.RunUnorderedBatch("", True)
        '------------------------------------------------------
        ApolloAPI.sx_Go(1)
        VersDalleOre = ApolloAPI.sx_GetString("DACASS").Trim
        Dim VersDalleOreImpostato As String = VersDalleOre
        VersAlleOre = ApolloAPI.sx_GetString("ACASS").Trim
        VersDalleOreCAS = ApolloAPI.sx_GetString("DACAS").Trim
        VersAlleOreCAS = ApolloAPI.sx_GetString("ACAS").Trim
        VersDalleOreOrd = ApolloAPI.sx_GetString("DAORD").Trim
        VersAlleOreOrd = ApolloAPI.sx_GetString("AORD").Trim
        ApolloAPI.sx_Close()

        ' The check comes after the settings read, which already closed its area, so an empty grid
        ' returns without opening the report tables.
        If flexGriglia.RowCount = 0 Then
            MsgBoxOverrides.MsgBox("No tickets in program!", MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' These open the areas the loop later selects by handle (ThirdCursor2, Setting142,
        ' ReportExtraColumnBIArea); they must be open before the first sx_Select.
        BatchRunner.OpenReportLabelTextTable("", True)
        BatchRunner.OpenReportExtraColumnBITable(StringTable.GetString2(70), True)
        BatchRunner.RunOrderedPageBatch("", True)

        ' RecCarico counts marked rows and decides the final message, and TotProgrammato sums
        ' their rounded amounts.
        Dim StampaRiga As Boolean = False
        Dim RecCarico As Integer = 0
        Dim RigaMovimento As Integer = 0
        Dim PZQtaProgrammata, TotProgrammato As Decimal
        TotProgrammato = 0
        PZQtaProgrammata = 0
        Dim PhVariabili, PhCliente, PhVari, PhSacco, ClienteCSelez, PZNumeroVersMCAS, PZNumeroOrdMCAS, PZNumFatMCAS, PZDataFatMCAS, DataMovMCAS, DescrizioneCampiProvenienzaVers, DivisaVersamento, PZNumeroTicket As String
        Dim CodiceRubricaC, DeskCodiceRubricaC, IndirizzoPG, CAPRubricaC, CittaRubricaC, ProvinciaRubricaC, PhoneanRubricaC, FaxanRubricaC, EmailRubricaC, PartitaIvaRubricaC, CodFiscaleRubricaC, NumeroDDTRubricaC, DataDDTRubricaC As String
        Dim CodiceCCasse, TariffaCliente, NumeroDDT, DataDDT As String
        Dim CCasseClienteProg, TariffaCCassa, NumeroDDTCCassa, DataDDTSel, NumeroDDTSel As String
        ' Do…Loop While runs the body once before testing, then stops before the last grid row;
        ' with 5 rows, rows 0 to 3 are processed.
        Do
            ' These values are cleared for each row, and VersDalleOre goes back to the settings value.
            CCasseClienteProg = "" : TariffaCCassa = "" : NumeroDDTCCassa = "" : DataDDTSel = "" : NumeroDDTSel = ""
            CodiceCCasse = "" : TariffaCliente = "" : NumeroDDT = "" : DataDDT = "" : VersDalleOre = VersDalleOreImpostato
            PZNumFatMCAS = flexGriglia.TextMatrix(RigaMovimento, 7)
            PZDataFatMCAS = flexGriglia.TextMatrix(RigaMovimento, 8)
            DescrizioneCampiProvenienzaVers = flexGriglia.TextMatrix(RigaMovimento, 9)
            PZNumeroVersMCAS = flexGriglia.TextMatrix(RigaMovimento, 11)
            PZNumeroOrdMCAS = flexGriglia.TextMatrix(RigaMovimento, 12)
            DivisaVersamento = flexGriglia.TextMatrix(RigaMovimento, 13)
            PZNumeroTicket = flexGriglia.TextMatrix(RigaMovimento, 1)
            ClienteCSelez = flexGriglia.TextMatrix(RigaMovimento, 2)
            PhCliente = flexGriglia.TextMatrix(RigaMovimento, 4)
            PhVariabili = flexGriglia.TextMatrix(RigaMovimento, 5)
            PhVari = flexGriglia.TextMatrix(RigaMovimento, 6)
            ' Math.Round defaults to round-half-to-even, so a parsed 2.125 becomes 2.12 and 2.375
            ' becomes 2.38 before it is added to the total.
            PZQtaProgrammata = Math.Round(Formatting.AmountFormatter.ParseAmount(PhVari), 2)
            PhSacco = flexGriglia.TextMatrix(RigaMovimento, 14)
            DataMovMCAS = flexGriglia.TextMatrix(RigaMovimento, 15)
            '-----------------------------------------------------------
            If Trim(flexGriglia.TextMatrix(RigaMovimento, 0)) = StringTable.GetString2(8578) Then
                RecCarico = RecCarico + 1
                '------------------------------------------------------
                ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                If (Not ApolloAPI.sx_Seek(ClienteCSelez)) <> 0 Then
                    If "Standard" <> Trim(DivisaCliente) Then
                        MsgBoxOverrides.MsgBox("Amount in :" & ImportoCliente & DivisaCliente, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    End If
                    ' On a failed customer seek the name and address fields are cleared so values
                    ' from an earlier row do not carry over.
                    CodiceRubricaC = ""
                    DeskCodiceRubricaC = ""
                    IndirizzoPG = ""
                    CAPRubricaC = ""
                    CittaRubricaC = ""
                    ProvinciaRubricaC = ""
                    PhoneanRubricaC = ""
                Else
                    ' This overwrites the value read from the settings record for this row only,
                    ' including the message shown by the program lookup.
                    VersDalleOre = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(31548)))
                    CodiceRubricaC = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(31592)))
                    DeskCodiceRubricaC = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(31608)))
                    IndirizzoPG = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(31624)))
                    CAPRubricaC = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(31632)))
                    CittaRubricaC = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(31616)))
                    ProvinciaRubricaC = ApolloAPI.sx_GetString(StringTable.GetString2(94174)).Trim
                    PhoneanRubricaC = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(31600)))
                    FaxanRubricaC = ApolloAPI.sx_GetString(StringTable.GetString2(94182)).Trim
                    EmailRubricaC = ApolloAPI.sx_GetString(StringTable.GetString2(94190)).Trim
                    PartitaIvaRubricaC = ApolloAPI.sx_GetString(StringTable.GetString2(94212)).Trim
                    CodFiscaleRubricaC = ApolloAPI.sx_GetString(StringTable.GetString2(85458)).Trim
                    NumeroDDTRubricaC = ApolloAPI.sx_GetString(StringTable.GetString2(9270)).Trim
                    DataDDTRubricaC = ApolloAPI.sx_GetString(StringTable.GetString2(9280)).Trim
                End If
                '------------------------------------------------------
                Dim ChiaveProgrammaz As String = PZNumFatMCAS & PZDataFatMCAS
                '------------------------------------------------------
                If Trim(ChiaveProgrammaz) <> "" Then
                    ApolloAPI.sx_Select(BatchRunner.Setting142)
                    ' A nonzero result from sx_Seek is treated as found; the else branch reports
                    ' the missing program and the row is still processed.
                    If ApolloAPI.sx_Seek(ChiaveProgrammaz) <> 0 Then
                        CodiceCCasse = ApolloAPI.sx_GetString(StringTable.GetString2(29926)).Trim
                        TariffaCliente = ApolloAPI.sx_GetString(StringTable.GetString2(193824)).Trim
                        NumeroDDT = ApolloAPI.sx_GetString(StringTable.GetString2(193846)).Trim
                        ' Two fields are joined with a separator string between them to build one
                        ' date value.
                        DataDDT = String.Concat(ApolloAPI.sx_GetString(StringTable.GetString2(4880)).Trim, StringTable.GetString2(480), ApolloAPI.sx_GetString(StringTable.GetString2(193860)).Trim)
                    Else
                        MsgBoxOverrides.MsgBox("Customer program : " & Trim(VersDalleOre) & " on invoice N°: " & PZNumFatMCAS & " on : " & PZDataFatMCAS, MsgBoxStyle.Information, StringTable.GetString2(1720))
                    End If
                End If
                '------------------------------------------------------
                Dim ChiaveCCasse As String = PZNumeroVersMCAS & PZNumeroOrdMCAS
                If Trim(ChiaveCCasse) <> "" Then
                    ApolloAPI.sx_Select(BatchRunner.Setting142)
                    If ApolloAPI.sx_Seek(ChiaveCCasse) <> 0 Then
                        CCasseClienteProg = ApolloAPI.sx_GetString(StringTable.GetString2(29926)).Trim
                        TariffaCCassa = ApolloAPI.sx_GetString(StringTable.GetString2(193824)).Trim
                        NumeroDDTCCassa = ApolloAPI.sx_GetString(StringTable.GetString2(193846)).Trim
                        DataDDTSel = String.Concat(ApolloAPI.sx_GetString(StringTable.GetString2(4880)).Trim, StringTable.GetString2(480), ApolloAPI.sx_GetString(StringTable.GetString2(193860)).Trim)
                        ' Builds a readable delivery note label from the number and date fields of
                        ' the found record.
                        NumeroDDTSel = String.Concat("DDT N°: ", ApolloAPI.sx_GetString(StringTable.GetString2(9270)).Trim, " DEL ", ApolloAPI.sx_GetString(StringTable.GetString2(9280)).Trim)
                    Else
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(207966) & PZNumFatMCAS & " on : " & PZDataFatMCAS, MsgBoxStyle.Information, StringTable.GetString2(1720))
                    End If
                End If
                '------------------------------------------------------
                StampaRiga = True
                ' Only marked rows reach this point, so the total covers exactly the rows counted
                ' in RecCarico.
                TotProgrammato = TotProgrammato + PZQtaProgrammata
                Dim PzQtaProg As String = Formattatore.Format(PZQtaProgrammata, "###,###,###,##0.00")
                ' Joins the settings or customer value, customer fields, program code, invoice
                ' data, grid values, ticket number and formatted amount, with separator strings
                ' between them.
                Dim NomeCampo As String = StringTable.GetString2(208784) & VersDalleOre & StringTable.GetString2(31402) & DeskCodiceRubricaC & StringTable.GetString2(208798) & CittaRubricaC & StringTable.GetString2(208798) & IndirizzoPG & StringTable.GetString2(31402) & PhoneanRubricaC & StringTable.GetString2(31402) & CodiceRubricaC & StringTable.GetString2(31402) & CodiceCCasse & StringTable.GetString2(31402) & PZNumFatMCAS & StringTable.GetString2(31402) & PZDataFatMCAS & StringTable.GetString2(31402) & PhVariabili & StringTable.GetString2(31402) & PhCliente & StringTable.GetString2(31402) & PZNumeroTicket & StringTable.GetString2(31402) & PzQtaProg
                ' Columns 14 and 15 form the key, in the same order the F6 handler uses for its
                ' delete key.
                Dim PrimaChiave As String = PhSacco & DataMovMCAS
                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBIArea)
                If ApolloAPI.sx_Seek(PrimaChiave) <> 0 Then
                    Dim DataDue As String = Formattatore.Format(Today, "DD/MM/YYYY")
                    ' Takes characters 1–2, 4–5 and 7–10 of a dd/mm/yyyy string, dropping the
                    ' slashes to give an eight-digit ddmmyyyy value.
                    Dim Valore As String = Mid(DataDue, 1, 2) & Mid(DataDue, 4, 2) & Mid(DataDue, 7, 4)
                    ' The date is written into the found record and committed at once, so each
                    ' row's change is saved even if a later row fails.
                    ApolloAPI.sx_Replace(StringTable.GetString2(110800), 1024, ByteConverter.ToDefaultBytes(Valore))
                    ApolloAPI.sx_Commit()
                End If
            End If
            RigaMovimento = RigaMovimento + 1
        Loop While RigaMovimento < flexGriglia.RowCount - 1
        Dim RigaTotale As String
        If RecCarico <> 0 Then
            RigaTotale = Formattatore.Format(TotProgrammato, "###,###,###,##0.00")
        End If

        ' Closes every area opened for the run before the outcome message is shown.
        ApolloAPI.sx_CloseAll()
        ' A run that found no marked rows tells the user so; otherwise it returns silently.
        If RecCarico <> 0 Then
            Exit Sub
        Else
            MsgBoxOverrides.MsgBox("No Selected tickets !!!", MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        '---------------------------------------
    End Sub

    Private Sub GridKeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles flexGriglia.KeyPress
        Dim Keyascii As Integer = Asc(eventArgs.KeyChar)
        ' Character code 13 is Enter, so Enter and a double click both open the current row's
        ' invoice.
        If Keyascii = 13 Then
            Call ShowSelectedDetail()
        End If
    End Sub
    Private Sub GridCellDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexGriglia.CellDoubleClick
        Call ShowSelectedDetail()
    End Sub

    Private Sub CloseOnEscape(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim Keyascii As Integer = Asc(eventArgs.KeyChar)
        Select Case Keyascii
            Case 27 'tasto esc
                Me.Close()
        End Select
    End Sub

    Private Sub GridKeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles flexGriglia.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Riga, PzColonna As Integer
        Dim Cancella As Boolean
        ' Key code 121 is F10: the row index is stored in SelectedRow before ShowSelectedRow is
        ' called, and the frame is then made visible.
        If KeyCode = 121 Then '(F10)
            Try
                ' If there is no current cell, reading RowIndex throws and the Catch shows the
                ' same position message.
                Riga = flexGriglia.CurrentCell.RowIndex
                If Riga >= 0 Then
                    SelectedRow = Riga
                    Call ShowSelectedRow()
                    FrameRIBA.Visible = True
                    Exit Sub
                Else
                    MsgBoxOverrides.MsgBox("Line position error", MsgBoxStyle.Information, StringTable.GetString2(1720))
                End If
            Catch ex As Exception
                MsgBoxOverrides.MsgBox("Line position error", MsgBoxStyle.Information, StringTable.GetString2(1720))
            End Try
        End If
        ' Key code 117 is F6.
        If KeyCode = 117 Then '(F6) delete riga
            Try
                Riga = flexGriglia.CurrentCell.RowIndex
                PzColonna = flexGriglia.CurrentCell.ColumnIndex
                ' Column 0, a negative row and the last row are ignored, matching the rows and
                ' columns that GridCellBeginEdit also refuses.
                If PzColonna = 0 Or Riga < 0 Or Riga = flexGriglia.RowCount - 1 Then
                    Exit Sub
                End If
                '-------------------------------------
                AccountPrefix = Trim(flexGriglia.TextMatrix(Riga, 15))
                CompanyCode = Trim(flexGriglia.TextMatrix(Riga, 14))
                Dim Codice As String = Trim(flexGriglia.TextMatrix(Riga, 1))
                Dim NumFatt As String = Trim(flexGriglia.TextMatrix(Riga, 3))
                Dim DataFatt As String = Trim(flexGriglia.TextMatrix(Riga, 4))
                '-------------------------------------
                If MsgBoxOverrides.MsgBox("Delete Ticket N° " & Codice & " from Versamenti N° " & DataFatt & StringTable.GetString2(1866) & NumFatt & StringTable.GetString2(1866) & AccountPrefix, MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    Cancella = False
                    ' CompanyCode then AccountPrefix, that is column 14 then column 15, the same
                    ' key order ProcessSelectedRecords uses when stamping the date.
                    Dim NumeroProg As String = CompanyCode & AccountPrefix
                    BatchRunner.OpenReportExtraColumnBITable(StringTable.GetString2(70), True)
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("PGNum"))
                    ' Each pass seeks the key again after deleting and packing, so the loop
                    ' removes every record with that key and ends when the seek returns 0.
                    While ApolloAPI.sx_Seek(NumeroProg) <> 0
                        ApolloAPI.sx_Delete()
                        ApolloAPI.sx_Pack()
                    End While
                    ApolloAPI.sx_CloseAll()
                    MsgBoxOverrides.MsgBox("Cancelling in progress...", MsgBoxStyle.Information, StringTable.GetString2(1720))
                    ' The grid is reloaded so the deleted ticket no longer appears.
                    Call LoadReport()
                End If
            Catch ex As Exception
                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            End Try
        End If
    End Sub
    Private Sub GridCellBeginEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexGriglia.CellBeginEdit
        ' Only column 0, the selection mark, is editable, and never on the last row.
        If eventArgs.ColumnIndex <> 0 Or eventArgs.RowIndex = flexGriglia.RowCount - 1 Then
            eventArgs.Cancel = True
        End If
    End Sub
    Private Sub SelectAllCheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSelAll.CheckedChanged

        Dim I As Integer
        Dim ValoreSet As String

        If chkSelAll.Checked Then
            ValoreSet = StringTable.GetString2(8578)
        Else
            ' Unchecking writes the unmarked value, which ProcessSelectedRecords skips.
            ValoreSet = StringTable.GetString2(1580)
        End If

        With flexGriglia

            If .RowCount > 0 Then
                For I = 0 To .RowCount - 1
                    .TextMatrix(I, 0) = ValoreSet
                Next
            End If
            ' After the loop the last row is set back to the unmarked value, so select-all never
            ' marks it.
            .TextMatrix(.RowCount - 1, 0) = StringTable.GetString2(1580)
            ' Refreshes the cell being edited so it shows the value just written.
            .RefreshEdit()

        End With

    End Sub

End Class
End Namespace
