' Lets the user pick one or more articles from a price-list dialog for the invoice grid row being
' edited, then writes each article's records into flexFatture and the parallel _cellMatrix array.
' The current cell's code and the customer in txtCliente set up the dialog, and its results are
' copied into locals before it is disposed. For each chosen code the article table is searched.
' Kits whose type prefix matches are handed to LoadInvoiceRows. Other articles are written one
' grid row per consecutive matching record, with a customer-specific price override taken from a
' second table. _isBusy blocks re-entry, and both tables are closed before the new cursor row is
' returned.
Imports Apollo.ApolloAPI
Imports App.PriceLists
Imports SessionState
Imports Data
Imports Formatting
Imports AmountTools
Imports Resources2

Namespace Invoicing7
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A is the grid row being edited and confCliente replaces the starting search code with a
    ''' fixed resource string. Returns A on Escape, otherwise flexFatture.NextCurrentRow; when
    ''' _isBusy is already set nothing runs and the Integer default 0 comes back.
    ''' </summary>
    Private Function FillInvoiceRows(A As Short, confCliente As Boolean) As Integer

        Dim Cod As String = ""

        If _isBusy = False Then
            _isBusy = True
            Dim rigaIniziale As Integer = A
            Dim Tmps As String
            Tmps = Trim(flexFatture.TextMatrix(A, 0))
            If Trim(Tmps) = "" Then
                Tmps = flexFatture.TextMatrix(A, 0)
            End If

            Dim frmListino As New PriceListForm
            frmListino.DecimalPlaces = BranchId

            AppState.CurrentCode = Mid(Trim(Tmps) & Space(13), 1, 13)
            AppState.CurrentDescription = StringTable.GetString2(30560)
            AppState.CurrentAllSelected = False

            Dim codCliente As String
            codCliente = Trim(txtCliente.Text)
            ' The customer price-list frame is enabled only when a customer code has been typed;
            ' with an empty code the dialog shows the general list.
            If codCliente <> "" Then
                With frmListino
                    .FrameListino.Visible = True
                    .chkListino.Checked = True
                    .txtCodCliente.Text = codCliente
                    .lblDeskCliente.Text = mskDeskConto.Text
                End With
            End If

            If confCliente = True Then
                AppState.CurrentCode = StringTable.GetString2(30560)
            End If

            frmListino.AccountCode = AppState.CurrentCode
            frmListino.Description2 = AppState.CurrentDescription
            frmListino.AllSelected = AppState.CurrentAllSelected
            frmListino.FoundCode = ""

            frmListino.EnableMultiFrame()

            frmListino.UpdateGroupFilter()

            ' The dialog is shown modally only when Description2 still equals resource 30560 after
            ' the filter update; otherwise its current properties are read without user
            ' interaction.
            If frmListino.Description2 = StringTable.GetString2(30560) Then
                AppState.CurrentCode = StringTable.GetString2(30560)
                frmListino.AccountCode = StringTable.GetString2(30560)
                frmListino.UpdateGroupFilter()
                frmListino.ShowDialog()
            End If

            Dim Tasto As Short = CShort(frmListino.ResultCode)
            Dim CodArt As String = ""
            Dim NumArt As Integer = 1
            Dim ControlloArticoloUnico As Boolean
            Dim DescArt2 As String = ""
            ' Single mode takes one code from AccountCode and FoundCode. Multi mode takes
            ' DisplayOrder codes, read later from AppState.ColumnHeaders(1..NumArt).
            If frmListino.ConfirmOnSelect = False Then
                CodArt = Mid(Trim(frmListino.AccountCode) & Space(13), 1, 13)
                DescArt2 = frmListino.FoundCode
                NumArt = 1
                ControlloArticoloUnico = False
            Else
                ControlloArticoloUnico = True
                NumArt = frmListino.DisplayOrder
            End If

            frmListino.Close()
            frmListino.Dispose()


            ' Escape resets the code cell and returns the original row before any table is opened,
            ' so no close calls are needed on this path.
            If Tasto = Keys.Escape Then
                flexFatture.TextMatrix(A, 0) = StringTable.GetString2(480)
                _isBusy = False
                Return A
            End If

            Dim O As Integer
            Dim ss As Integer


            Dim riga As Integer = 0
            riga = A

            flexFatture.TextMatrix(riga, 0) = CodArt

            BatchRunner.RunPrimaryIndexedBatch("", True)
            BatchRunner.OpenReportExtraColumnAFTable("", True)
            Dim i As Integer
            For i = 1 To NumArt
                ' In multi mode A is moved to the current write row on each pass, so every
                ' article's first record gets the priced treatment below, directly after the rows
                ' of the previous article.
                If ControlloArticoloUnico = True Then
                    CodArt = AppState.ColumnHeaders(i)
                    A = CShort(riga)
                End If

                sx_Select(BatchRunner.ReportExtraColumnAFArea)
                ' A code not found in the article table is skipped without writing anything.
                If sx_Seek(CodArt) <> 0 Then
                    Dim Cod2 As String = sx_GetString(StringTable.GetString2(31190)).Trim
                    Dim CodArt2 As String

                    If Mid(Cod2, 1, 2) = StringTable.GetString2(31202) Then
                        Call LoadInvoiceRows(CodArt, riga, A, Cod)

                    Else
                        ' Walks consecutive records while their code equals CodArt, writing one
                        ' grid row each; the grid stops accepting rows once riga passes 1480, with
                        ' an error message.
                        Do
                            If riga > 1480 Then
                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(31210), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                Exit Do
                            End If

                            sx_Select(BatchRunner.ReportExtraColumnAFArea)
                            CodArt2 = sx_GetString(StringTable.GetString2(31266))
                            If CodArt <> CodArt2 Then Exit Do

                            Dim DescArtF1 As String = sx_GetString(StringTable.GetString2(31282))
                            Dim PrezzoF1 As Decimal = CDec(sx_GetDouble(StringTable.GetString2(28878)))
                            Dim ScontiF1 As String = sx_GetString(StringTable.GetString2(30308)).Trim
                            Dim UnitF1 As String = sx_GetString(StringTable.GetString2(31298))
                            Dim AliquotaF1 As String = Formatting.AmountFormatter.NormalizeTextSafe(sx_GetString(StringTable.GetString2(31320)))
                            Dim CodIvaF1 As String = sx_GetString(StringTable.GetString2(31342))
                            Dim DisponF1 As String = Str(Val(sx_GetString(StringTable.GetString2(29026))))
                            Cod2 = sx_GetString(StringTable.GetString2(31190))
                            Dim importo As Decimal = CDec(sx_GetDouble(StringTable.GetString2(45670)))
                            Dim sconto As Decimal = CDec(sx_GetDouble(StringTable.GetString2(45692)))
                            Dim prezzoAccredito As Decimal = CDec(sx_GetDouble(StringTable.GetString2(45714)))

                            If Val(DisponF1) < 0 Then DisponF1 = StringTable.GetString2(16796)
                            sx_Select(CShort(BatchRunner.Counter64))
                            Dim CodCliBarArt As String = txtCliente.Text
                            If sx_Seek(CodCliBarArt & CodArt) <> 0 Then PrezzoF1 = CDec(sx_GetDouble(StringTable.GetString2(31378)))

                            If Mid(Cod2, 1, 2) = StringTable.GetString2(31394) Then
                                CodArt2 = StringTable.GetString2(30530)
                            End If
                            sx_Select(BatchRunner.ReportExtraColumnAFArea)

                            If riga = A Then
                                _cellMatrix(riga, 1) = CodArt
                                _cellMatrix(riga, 2) = AmountFormatter.NormalizeDecimalText(importo)
                                _cellMatrix(riga, 3) = AmountFormatter.NormalizeDecimalText(sconto)

                                flexFatture.TextMatrix(riga, 0) = CodArt2
                                flexFatture.TextMatrix(riga, 2) = StringTable.GetString2(16796)
                                If Mid(Cod2, 1, 2) = StringTable.GetString2(31394) Then
                                    flexFatture.TextMatrix(riga, 2) = ""
                                    DisponF1 = StringTable.GetString2(1580)
                                End If
                                flexFatture.TextMatrix(riga, 3) = AliquotaF1
                                ' Column 4 is formatted with AppState.PaymentTermsDays decimals
                                ' and column 5 with 2, both from the same price.
                                flexFatture.TextMatrix(riga, 4) = AmountFormatter.FormatDecimal(PrezzoF1, AppState.PaymentTermsDays)
                                flexFatture.TextMatrix(riga, 5) = AmountFormatter.FormatDecimal(PrezzoF1, 2)
                                flexFatture.TextMatrix(riga, 6) = ScontiF1
                                flexFatture.TextMatrix(riga, 7) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(riga, 11) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(riga, 12) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(riga, 13) = DisponF1
                                ' With a zero discount, column 7 gets the FoundCode text, which is
                                ' only filled in single-selection mode.
                                If Val(ScontiF1) = 0 Then
                                    flexFatture.TextMatrix(riga, 7) = DescArt2
                                End If
                            Else

                                _cellMatrix(riga, 1) = StringTable.GetString2(30530)
                                _cellMatrix(riga, 2) = StringTable.GetString2(1580)
                                _cellMatrix(riga, 3) = StringTable.GetString2(1580)

                                flexFatture.TextMatrix(riga, 0) = StringTable.GetString2(30530)
                                flexFatture.TextMatrix(riga, 2) = StringTable.GetString2(1580)
                                flexFatture.TextMatrix(riga, 3) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(riga, 4) = StringTable.GetString2(1580)
                                flexFatture.TextMatrix(riga, 5) = StringTable.GetString2(1580)
                                flexFatture.TextMatrix(riga, 6) = StringTable.GetString2(1580)
                                flexFatture.TextMatrix(riga, 7) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(riga, 9) = StringTable.GetString2(1580)
                                flexFatture.TextMatrix(riga, 10) = StringTable.GetString2(1580)
                                flexFatture.TextMatrix(riga, 11) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(riga, 12) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(riga, 13) = StringTable.GetString2(480)
                            End If

                            flexFatture.TextMatrix(riga, 1) = DescArtF1
                            flexFatture.TextMatrix(riga, 8) = CodIvaF1

                            ' riga advances after every written record, so it ends on the row
                            ' after the last one written.
                            sx_Skip(1)
                            riga += 1
                            If sx_Eof() <> 0 Then Exit Do
                        Loop

                        ' Runs after each walked article, so the last one decides. Modes 4 and 0
                        ' move the cursor to column 0 of the row after the written block; any
                        ' other mode returns it to column 2 of the starting row.
                        If AppState.RecentFiles(BranchId) = 4 Or AppState.RecentFiles(BranchId) = 0 Then
                            flexFatture.NextCurrentRow = riga
                            flexFatture.NextCurrentCol = 0
                        Else
                            flexFatture.NextCurrentRow = rigaIniziale
                            flexFatture.NextCurrentCol = 2

                        End If
                    End If
                End If
            Next i

            ' Both work areas are closed whatever path the loop took, including when no code was
            ' found.
            sx_Select(BatchRunner.ReportExtraColumnAFArea)
            sx_Close()
            sx_Select(CShort(BatchRunner.Counter64))
            sx_Close()
            _isBusy = False

            ' If no article went through the record walk, this is whatever NextCurrentRow held
            ' before the call.
            Return flexFatture.NextCurrentRow
        Else

        End If

    End Function
End Class
End Namespace
