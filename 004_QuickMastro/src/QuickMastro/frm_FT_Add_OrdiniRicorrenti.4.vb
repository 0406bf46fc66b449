' Fills an invoice grid (flexFatture) with article rows and their component rows read from an
' Apollo work area, loads customer details, and decides which grid cells may be edited.
' AddArticleWithComponents writes an article row when the type matches, then one row per component
' record, starting at row CounterPrg. It reports the next row through ResultRow and ResultState.
' Customer validation runs LookupCustomer and then LoadCustomer, which pass inputs and results
' through SessionState.AppState. IsInitializing blocks re-entry while they set text boxes.
' CellBeginEdit locks cells based on values the article routine wrote, such as its column 13
' marker.
Imports Apollo
Imports System.ComponentModel
Imports UC_FLEXGRID

Namespace QuickMastro
Partial Public Class frm_FT_Add_OrdiniRicorrenti
    Inherits Form

    ''' <summary>
    ''' Address parts and province for the selected customer. LoadCustomer fills them when its seek
    ''' succeeds, and they are cleared when the customer code is blanked.
    ''' </summary>
    Private d_indir As String
    Private d_indir2 As String
    Private d_indir3 As String
    Private d_prov As String

    ''' <summary>
    ''' VAT table scanned by AddArticleWithComponents. The second index runs 1 to 100. Row 1 holds
    ''' the code, and rows 3 and 4 hold the flags copied into grid columns 9 and 10.
    ''' </summary>
    Private tab_iva(,) As String

    Public WithEvents txtPIVA As mrTextbox.mrTextbox
    Public WithEvents txtCodFiscale As mrTextbox.mrTextbox


    ''' <summary>
    ''' Expects the ReportExtraColumnAFArea cursor to already sit on the first record whose key
    ''' equals D_ARTICOLO. The outer loop stops at the first record with a different key or at end
    ''' of file.
    ''' </summary>
    Private Sub AddArticleWithComponents(ByVal D_ARTICOLO As String, ByVal CounterPrg As Long, ByVal quantita As Long)

        Dim aply1 As String, aply As Integer, aply2 As String
        Dim AUX_A As String, AUX_B As String, AUX_C As String
        Dim AUX_D As String, xx As Long, kkkAux As String
        Dim dscs1 As String, Dscs2 As String, Dscs3 As String
        Dim Valore_Stringa As String, Val_Corrente As String, Aux_Str As Double
        Dim Aux_Turno As String, Aux_Molt As Decimal
        Dim Str_Prezzo As String, Tipo_Articolo As String, D_Reparto As String

        ' The register value at pubNUMREGISTRO picks the mode. Values 4 and 0 use a fixed quantity
        ' of 1 and later report ResultRow. Any other value prompts the user for a quantity.
        If CDbl(SessionState.AppState.RecentFiles(pubNUMREGISTRO)) = 4 Or CDbl(SessionState.AppState.RecentFiles(pubNUMREGISTRO)) = 0 Then
            Aux_Str = 1
        Else
            Aux_Str = Val(InputBox(Resources2.StringTable.GetString2(31408) & D_ARTICOLO, Resources2.StringTable.GetString2(31498), Resources2.StringTable.GetString2(16796)))
            ' Val returns 0 for text that is not numeric, so a blank, cancelled or negative entry
            ' all fall back to a quantity of 1.
            If Aux_Str <= 0 Then Aux_Str = 1
        End If

        Do
            ' Hard ceiling on the grid row index. Rows are written by index, so the loop stops
            ' with a message instead of going past row 600.
            If CounterPrg > 600 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(31210), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Exit Do
            End If

            REM inserisce l articolo
            ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            aply1 = Space(10)
            aply2 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31266))

            ' Equal keys mean another record of the same article. Any other key ends the scan.
            If D_ARTICOLO <> aply2 Then Exit Do
            Valore_Stringa = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31282))

            Str_Prezzo = CStr(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(28878)))
            AUX_B = Formatting.AmountFormatter.NormalizeDecimalText(Str_Prezzo)

            AUX_C = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30308)).Trim()
            Tipo_Articolo = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31298))
            AUX_D = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31320))
            Val_Corrente = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31342))
            D_Reparto = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29026))
            Dscs3 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31190))

            ' The description field is fixed-width. Characters 1 to 13 are the component lookup
            ' key, characters 16 to 85 are the extended name, and characters 86 to 95 are the
            ' multiplier.
            AUX_A = Mid(Valore_Stringa, 1, 13)

            REM nome esteso
            kkkAux = Mid(Valore_Stringa, 16, 70)

            Aux_Turno = Trim(Mid(Valore_Stringa, 86, 10))
            ' Example: a multiplier field of " 2.5 " gives Aux_Molt = 2.5, so with Aux_Str = 3
            ' each component row below gets quantity 7.5.
            Aux_Molt = CDec(Val(Aux_Turno))

            dscs1 = ""
            Dscs2 = ""

            ' Only articles of this type produce their own row. Other types still fall through to
            ' the component scan, but only the component rows are written.
            If Tipo_Articolo = Resources2.StringTable.GetString2(31520) Then
                ApolloAPI.sx_Select(CShort(Data.BatchRunner.Counter64))
                ' The price key is a resource prefix plus CustomerPrefix, taken from the customer
                ' record in LoadCustomer. It falls back to the raw customer code. On a miss the
                ' list price read above is kept.
                If CustomerPrefix <> "" Then
                    dscs1 = Resources2.StringTable.GetString2(31362) & CustomerPrefix
                Else
                    dscs1 = Me.txtCliente.Text
                End If
                If ApolloAPI.sx_Seek(dscs1 & AUX_A) Then
                    Str_Prezzo = CStr(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(31378)))
                    AUX_B = Formatting.AmountFormatter.NormalizeDecimalText(Str_Prezzo)
                End If
                flexFatture.TextMatrix(CInt(CounterPrg), 0) = D_ARTICOLO
                flexFatture.TextMatrix(CInt(CounterPrg), 2) = CStr(Aux_Str)
                flexFatture.TextMatrix(CInt(CounterPrg), 3) = AUX_D
                flexFatture.TextMatrix(CInt(CounterPrg), 4) = AUX_B
                flexFatture.TextMatrix(CInt(CounterPrg), 5) = AUX_B
                flexFatture.TextMatrix(CInt(CounterPrg), 6) = AUX_C
                flexFatture.TextMatrix(CInt(CounterPrg), 7) = Resources2.StringTable.GetString2(480)
                flexFatture.TextMatrix(CInt(CounterPrg), 11) = ""
                flexFatture.TextMatrix(CInt(CounterPrg), 12) = ""
                ' This column 13 marker is what CellBeginEdit tests to refuse edits of quantity
                ' and column 13 on article rows.
                flexFatture.TextMatrix(CInt(CounterPrg), 13) = Resources2.StringTable.GetString2(30566)
                ' Linear search for the VAT code. The first match sets both flags. When no entry
                ' matches, columns 9 and 10 keep whatever the row held before.
                For aply = 1 To 100
                    If tab_iva(1, aply) = AUX_C Then
                        If tab_iva(3, aply) = Resources2.StringTable.GetString2(106) Then
                            flexFatture.TextMatrix(CInt(CounterPrg), 9) = Resources2.StringTable.GetString2(16796)
                        Else
                            flexFatture.TextMatrix(CInt(CounterPrg), 9) = Resources2.StringTable.GetString2(1580)
                        End If
                        If tab_iva(4, aply) = Resources2.StringTable.GetString2(106) Then
                            flexFatture.TextMatrix(CInt(CounterPrg), 10) = Resources2.StringTable.GetString2(16796)
                        Else
                            flexFatture.TextMatrix(CInt(CounterPrg), 10) = Resources2.StringTable.GetString2(1580)
                        End If
                        Exit For
                    End If
                Next aply
                flexFatture.TextMatrix(CInt(CounterPrg), 1) = kkkAux
                flexFatture.TextMatrix(CInt(CounterPrg), 8) = Val_Corrente

                CounterPrg = CounterPrg + 1
            End If
            ' Reselected because the price lookup may have switched to another area. The record
            ' number is saved because the seek below moves this cursor away from the article
            ' record.
            ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            xx = ApolloAPI.sx_RecNo()
            ' Component records are keyed by the first 13 characters of the article's description
            ' field, not by the article code itself.
            If ApolloAPI.sx_Seek(AUX_A) Then
                Do
                    ' Leaves only the component loop. The outer loop checks the same limit on its
                    ' next pass.
                    If CounterPrg > 600 Then
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(31210), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                        Exit Do
                    End If
                    ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

                    aply1 = Space(10)
                    aply2 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31266))

                    If AUX_A <> aply2 Then Exit Do
                    Valore_Stringa = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31282))
                    Str_Prezzo = CStr(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(28878)))
                    AUX_B = Formatting.AmountFormatter.NormalizeDecimalText(Str_Prezzo)
                    AUX_C = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30308)).Trim()
                    Tipo_Articolo = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31298))
                    AUX_D = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31320))
                    Val_Corrente = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31342))
                    D_Reparto = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29026))
                    Dscs3 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31190))

                    flexFatture.TextMatrix(CInt(CounterPrg), 0) = aply2
                    ' Each component's quantity is the parent article's multiplier times the
                    ' chosen quantity. The component record's own multiplier is not read.
                    flexFatture.TextMatrix(CInt(CounterPrg), 2) = CStr(CDbl(Aux_Molt) * Aux_Str)
                    flexFatture.TextMatrix(CInt(CounterPrg), 3) = AUX_D

                    flexFatture.TextMatrix(CInt(CounterPrg), 4) = Resources2.StringTable.GetString2(1580)
                    flexFatture.TextMatrix(CInt(CounterPrg), 5) = Resources2.StringTable.GetString2(1580)
                    flexFatture.TextMatrix(CInt(CounterPrg), 6) = AUX_C

                    flexFatture.TextMatrix(CInt(CounterPrg), 11) = ""
                    flexFatture.TextMatrix(CInt(CounterPrg), 12) = ""
                    flexFatture.TextMatrix(CInt(CounterPrg), 13) = D_Reparto
                    If Val(AUX_C) = 0 Then flexFatture.TextMatrix(CInt(CounterPrg), 7) = Dscs2

                    flexFatture.TextMatrix(CInt(CounterPrg), 9) = Resources2.StringTable.GetString2(1580)
                    flexFatture.TextMatrix(CInt(CounterPrg), 10) = Resources2.StringTable.GetString2(1580)

                    flexFatture.TextMatrix(CInt(CounterPrg), 1) = Valore_Stringa
                    flexFatture.TextMatrix(CInt(CounterPrg), 8) = Val_Corrente

                    ' A component with a zero or non-numeric VAT code gets its code and
                    ' description resolved through VatRateForm. The form is seeded with the cell
                    ' text after the same character replacement used for customer codes.
                    If Val(AUX_C) = 0 Then
                        Dim stsql As String = flexFatture.TextMatrix(CInt(CounterPrg), 6)
                        stsql = Replace(stsql, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))
                        Dim params As New App.VatDetails.VatRateForm()
                        params.SelectedCode = Trim(stsql)
                        params.SelectedDescription = Resources2.StringTable.GetString2(30560)
                        params.PopulateForm()
                        params.IsClosing = False
                        AUX_C = params.SelectedCode
                        Dim Dsc_Iva As String = params.SelectedDescription
                        flexFatture.TextMatrix(CInt(CounterPrg), 6) = AUX_C
                        flexFatture.TextMatrix(CInt(CounterPrg), 7) = Dsc_Iva
                    End If

                    CounterPrg = CounterPrg + 1
                    ' Advancing may move to a record with another key. The check at the top of the
                    ' loop ends the scan in that case.
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() Then Exit Do

                Loop
            End If
            ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            ' Returning to the saved article record and then skipping one continues the outer scan
            ' exactly where the component seek interrupted it.
            ApolloAPI.sx_Go(CInt(xx))

            ApolloAPI.sx_Skip(1)
            If ApolloAPI.sx_Eof() Then
                Exit Do
            End If
        Loop

        ' In the register 4 or 0 mode the caller receives the next free row in ResultRow.
        ' Otherwise only ResultState = 2 is reported and ResultRow is left as it was.
        If CDbl(SessionState.AppState.RecentFiles(pubNUMREGISTRO)) = 4 Or CDbl(SessionState.AppState.RecentFiles(pubNUMREGISTRO)) = 0 Then
            ResultRow = CounterPrg
            ResultState = 0
        Else
            ResultState = 2
        End If
    End Sub


    Private Sub txtCliente_Validating(sender As Object, e As CancelEventArgs) Handles txtCliente.Validating
        ' Ignored while LoadCustomer is setting txtCliente.Text, so its own assignment cannot
        ' start a nested lookup.
        If IsInitializing Then Exit Sub
        If Not Trim(txtCliente.Text) = "" Then
            Call LookupCustomer()
        Else
            ' A blank code clears every customer-derived field so no details from a previous
            ' customer remain.
            mskDeskConto.Text = ""
            d_indir = ""
            d_indir2 = ""
            d_indir3 = ""
            d_prov = ""
            txtCodFiscale.Text = ""
            txtPIVA.Text = ""
        End If
    End Sub

    Private Sub LookupCustomer()
        If IsInitializing Then Exit Sub
        Call LoadCustomer()
    End Sub

    Private Sub LoadCustomer()
        Dim CONTO As String, params As AccountLookup.AccountLookupForm
        Dim d_cliente As String
        ' A hidden form or an active load exits at once. Setting the flag before any text box is
        ' written is what keeps the validating handler from re-entering.
        If IsInitializing = True Or Me.Visible = False Then Exit Sub
        IsInitializing = True

        Dim client As String = txtCliente.Text
        client = Replace(client, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))
        params = New AccountLookup.AccountLookupForm
        ' The lookup form reads its inputs from SessionState.AppState. CurrentCode and
        ' CurrentDescription also carry the result back, which is why they are read again after
        ' the form closes.
        SessionState.AppState.CurrentCode = client
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        SessionState.AppState.LookupFilterActive = False
        SessionState.AppState.LookupAccountFilter = ""
        SessionState.AppState.LookupFlag1 = ""
        SessionState.AppState.LookupFlag2 = ""
        SessionState.AppState.LookupFlag3 = ""
        SessionState.AppState.LookupFlag4 = ""
        SessionState.AppState.LookupFlag5 = ""
        SessionState.AppState.LookupFlag6 = ""
        SessionState.AppState.LookupFlag7 = ""
        params.ActionCode = Resources2.StringTable.GetString2(58)

        CONTO = ""
        ' Register values 1 to 4 pick the account filter. Any other value leaves CONTO empty, so
        ' the lookup runs without a filter.
        Select Case pubNUMREGISTRO
            Case 1
                CONTO = SessionState.AppState.TaxCode
            Case 2
                CONTO = SessionState.AppState.VatNumber
            Case 3
                CONTO = SessionState.AppState.AccountCode3
            Case 4
                CONTO = SessionState.AppState.AccountCode4
        End Select

        If Not Trim(CONTO) = "" Then
            SessionState.AppState.LookupFilterActive = False
            SessionState.AppState.LookupAccountFilter = CONTO
            SessionState.AppState.LookupFlag1 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.LookupFlag2 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.LookupFlag3 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.LookupFlag4 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.LookupFlag5 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.LookupFlag6 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.LookupFlag7 = Resources2.StringTable.GetString2(408)
        End If

        ' The dialog opens only when the direct lookup finds nothing. It also requires the
        ' description to still hold the value set above, meaning no match filled it in.
        If params.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
            If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                params.ShowDialog(Me)
            End If
        End If
        params.Close()

        txtCliente.Text = SessionState.AppState.CurrentCode.Trim()

        ' The display description is cut to its first 30 characters.
        d_cliente = Mid(SessionState.AppState.CurrentDescription, 1, 30)

        mskDeskConto.Text = d_cliente

        ' Prepares the customer table for the seek below. The sx_Close at the end of this routine
        ' releases it.
        Data.BatchRunner.RunOrderedPageBatch("", True)

        ' On a miss the address fields, tax code and VAT number keep their previous values. Only
        ' the code and the 30-character description are refreshed.
        If ApolloAPI.sx_Seek(Trim(txtCliente.Text)) Then
            CustomerPrefix = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31530)).Trim()
            mskDeskConto.Text = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31548))
            d_indir = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31556))
            ' The VAT number shown is the trimmed first field joined directly to the second, with
            ' no separator.
            txtPIVA.Text = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31582)).Trim() & ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592))
            txtCodFiscale.Text = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600))
            d_indir2 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31608)).Trim()
            d_indir3 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31616)).Trim()
            d_indir3 = d_indir3 & Resources2.StringTable.GetString2(480) & ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31624)).Trim()
            d_prov = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31632)).Trim()
            ' A non-empty province is wrapped between two resource strings. An empty one stays
            ' empty.
            If Not Trim(d_prov) = "" Then
                d_prov = Resources2.StringTable.GetString2(672) & ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31632)).Trim() & Resources2.StringTable.GetString2(678)
            End If
        End If
        ApolloAPI.sx_Close()
        IsInitializing = False
    End Sub

    Private Sub flexFatture_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles flexFatture.CellBeginEdit
        Dim cod_articolo As String = Trim(flexFatture.TextMatrix(e.RowIndex, 0))

        ' Rows whose code starts with either resource prefix accept edits only in columns 0 to 2.
        ' The prefixes are compared untrimmed here but trimmed in the column 1 check below.
        If e.ColumnIndex > 2 And (cod_articolo.StartsWith(Resources2.StringTable.GetString2(31160)) Or cod_articolo.StartsWith(Resources2.StringTable.GetString2(30530))) Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
        Else
            ' The column 5 price can be edited only in the register 0 or 4 mode, the same mode in
            ' which AddArticleWithComponents skips the quantity prompt.
            If e.ColumnIndex = 5 And Not CDbl(SessionState.AppState.RecentFiles(pubNUMREGISTRO)) = 0 And Not CDbl(SessionState.AppState.RecentFiles(pubNUMREGISTRO)) = 4 Then
                e.Cancel = True
                flexFatture.Update()
                flexFatture.Refresh()
            Else
                ' Until a row has an article code, only the code column can be edited.
                If Not e.ColumnIndex = 0 And Len(Trim(flexFatture.TextMatrix(e.RowIndex, 0))) = 0 Then
                    e.Cancel = True
                    flexFatture.Update()
                    flexFatture.Refresh()

                Else
                    ' Column 1 (the name) is editable only for rows with one of the two prefixes.
                    ' Other rows are refused without the grid refresh.
                    If e.ColumnIndex = 1 Then
                        Dim tostr As String = Trim(flexFatture.TextMatrix(e.RowIndex, 0))
                        If tostr.StartsWith(Resources2.StringTable.GetString2(31160).Trim()) Then
                        Else
                            If tostr.StartsWith(Resources2.StringTable.GetString2(30530).Trim()) Then
                            Else

                                e.Cancel = True
                                Exit Sub
                            End If
                        End If
                    End If
                    ' Rows carrying the article marker written by AddArticleWithComponents cannot
                    ' have quantity or column 13 edited, and the user is told why.
                    If (e.ColumnIndex = 2 Or e.ColumnIndex = 13) And Trim(flexFatture.TextMatrix(e.RowIndex, 13)) = Resources2.StringTable.GetString2(30566) Then
                        e.Cancel = True
                        flexFatture.Update()
                        flexFatture.Refresh()
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(31640), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

                    End If
                End If
            End If
        End If
    End Sub

End Class
End Namespace
