' Keeps the accounts grid DGW_CONTI in step with the VAT summary entries of one invoice body held
' by the calling form, at pubCallerForm.listaFATTURE(pubiIdxFT), body pubiIdxBody, in either the
' ordinary (FTE_ORD) or simplified (FTE_SEMP) layout. The click and end-of-edit handlers read the
' grid text, recompute tax and totals, and write the same values into the summary entry whose
' index equals the grid row, so grid rows and summary entries must stay aligned one to one.
' Digests of the rows go to the caller's DGWLista row when pubRowGrigliaCaller is not negative. On
' closing, the form checks the row count, derives an xxxIndetraibile rate and code from the
' summaries, and may store them on the invoice header and on the customer record through the
' Apollo API.
Namespace QuickMastro
Partial Public Class frm_FTE_DettaglioFV
    Inherits Form


    ''' <summary>
    ''' Column 0 picks an account, column 9 normalises its text, column 7 refreshes the row total,
    ''' and columns 4 and 5 recompute tax and propagate it to the invoice and the caller grid.
    ''' </summary>
    Private Sub OnContiCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGW_CONTI.CellClick


        Dim iCol As Integer
        Dim iRow As Integer

        iCol = e.ColumnIndex
        iRow = e.RowIndex


        ' RowIndex is -1 for the header, so only data rows qualify, and only while the form is
        ' visible; after selecting the account the handler exits so none of the other column
        ' branches run.
        If e.ColumnIndex = 0 And iRow >= 0 And Me.Visible = True Then
            Call SelectAccountCode(iRow)
            SendKeys.Send(Resources2.StringTable.GetString2(265720))
            Exit Sub
        End If

        If iCol = 9 Then
            Dim strForse As String
            strForse = Trim(UCase(DGW_CONTI.TextMatrix(e.RowIndex, 9)))
            DGW_CONTI.TextMatrix(e.RowIndex, 9) = strForse
        End If


        ' Column 8 is the row total, taxable (column 4) plus tax (column 7), e.g. "100" and "22"
        ' give 122 formatted to 2 decimals. The typed tax counts only when the column 5 rate
        ' passes IsFormattedCode; otherwise the fixed table string is used as tax.
        If iCol = 7 Then
            Dim StrAliqInde As String
            Dim strImposta As String
            Dim strImportoFTE As String

            Dim dblImpoFTE As Double
            Dim dblImporIND As Double

            StrAliqInde = DGW_CONTI.TextMatrix(iRow, 5)

            strImposta = Resources2.StringTable.GetString2(1580)
            If AmountTools.AppHelpers.IsFormattedCode(StrAliqInde) Then
                strImposta = Trim(DGW_CONTI.TextMatrix(e.RowIndex, 7))
            End If


            strImportoFTE = Trim(DGW_CONTI.TextMatrix(e.RowIndex, 4))

            ' Val reads only a leading number with a period as decimal separator, so "100,50"
            ' yields 100 and non-numeric text yields 0.
            dblImpoFTE = Val(strImportoFTE)
            dblImporIND = Val(strImposta)

            DGW_CONTI.TextMatrix(iRow, 8) = Formatting.AmountFormatter.FormatDecimal(CDec(dblImpoFTE + dblImporIND), 2)

            ' The row index addresses DatiRiepilogo in the ordinary layout and DatiBeniServizi
            ' directly in the simplified one; both checks run independently.
            If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria = True Then
                With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody)
                    .DatiBeniServizi.DatiRiepilogo(iRow).Imposta = strImposta
                End With
            End If

            If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaSemplificata = True Then
                With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody)
                    .DatiBeniServizi(iRow).Imposta = strImposta
                End With
            End If

        End If


        If iCol = 5 Or iCol = 4 Then

            Dim bEseguiControllo As Boolean = False

            ' When the lock flag is set and Controlli_RegForfettario accepts the row, focus jumps
            ' to column 10 of the following row.
            If SessionState.AppState.IsReportLocked = True Then
                bEseguiControllo = Controlli_RegForfettario(e.RowIndex)
                If bEseguiControllo = True Then
                    DGW_CONTI.CurrentCell = DGW_CONTI.Rows(iRow + 1).Cells(10)
                End If
            End If


            Dim strAliqInde As String
            Dim strIDNatura As String

            Dim str_TTDATIESIG As String
            Dim str_Forse As String
            Dim strImpo_FTE As String
            Dim strImpo_IND As String
            Dim strAliq_IND As String

            Dim dblImpo_FTE As Double
            Dim dblImpo_IND As Double


            If iCol = 5 Then

                ' The selector is preloaded with the cell's current code and searched by
                ' PopulateForm; the dialog appears only when that code is not found, and
                ' ExitRequested leaves the handler before anything is written.
                Using objSel_IND As New App.VatDetails.VatRateForm

                objSel_IND.Hide()
                objSel_IND.IsClosing = False
                objSel_IND.SkipMatchedItems = False

                objSel_IND.SelectedCode = DGW_CONTI.TextMatrix(iRow, 5).Trim

                objSel_IND.PopulateForm()

                If objSel_IND.CodeFound = False Then
                    objSel_IND.ShowDialog(Me)
                    If objSel_IND.ExitRequested = True Then Exit Sub
                End If

                strAliqInde = objSel_IND.SelectedCode
                str_Forse = objSel_IND.SelectedDescription
                strIDNatura = objSel_IND.SelectedNatureCode
                End Using

            Else

                ' For a column 4 edit the existing rate and column 7 text are kept, and
                ' strIDNatura stays unset, so the fallback below supplies it.
                str_Forse = DGW_CONTI.TextMatrix(iRow, 7)
                strAliqInde = DGW_CONTI.TextMatrix(iRow, 5)

            End If

            ' An unset string compares equal to "" in Visual Basic, so both an empty and an
            ' unassigned nature get the table default.
            If strIDNatura = "" Then strIDNatura = Resources2.StringTable.GetString2(480)

            str_TTDATIESIG = DGW_CONTI.TextMatrix(e.RowIndex, 3).Trim.ToUpper

            DGW_CONTI.TextMatrix(iRow, 5) = strAliqInde
            DGW_CONTI.TextMatrix(iRow, 2) = strIDNatura

            strImpo_IND = DGW_CONTI.TextMatrix(iRow, 7).Trim
            strImpo_FTE = DGW_CONTI.TextMatrix(iRow, 4).Trim

            dblImpo_FTE = Val(strImpo_FTE)

            ' This first write stores the tax text still in column 7; it is replaced below when
            ' the rate yields a computed tax.
            If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria = True Then
                With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody)
                    .DatiBeniServizi.DatiRiepilogo(iRow).AliquotaIVA = strAliqInde
                    .DatiBeniServizi.DatiRiepilogo(iRow).ImponibileImporto = strImpo_FTE
                    .DatiBeniServizi.DatiRiepilogo(iRow).Imposta = strImpo_IND
                End With
            End If

            If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaSemplificata = True Then
                With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody)
                    .DatiBeniServizi(iRow).Aliquota = strAliqInde
                    .DatiBeniServizi(iRow).Importo = strImpo_FTE
                    .DatiBeniServizi(iRow).Imposta = strImpo_IND
                End With
            End If


            ' Defaults for a rate that does not pass IsFormattedCode, which leaves tax at zero for
            ' the later column 8 total.
            dblImpo_IND = 0
            strImpo_IND = "0,00"

            If AmountTools.AppHelpers.IsFormattedCode(strAliqInde) = True Then

                Dim dblCalc_1 As Double

                ' Tax is rate times taxable over 100, truncated via Fix at the third decimal.
                ' Example: rate 22, taxable 10.55 gives 232.1 after Fix(2321)/10, then 2.321 after
                ' dividing by 100 and rounding to 3 places, before RoundAmount.
                dblCalc_1 = Fix(Val(strAliqInde) * dblImpo_FTE * 10) / 10
                Dim dblCalc_2 As Double = Math.Round(((dblCalc_1) / (100)), 3)

                dblImpo_IND = CDbl(AmountTools.AppHelpers.RoundAmount(CDec(dblCalc_2)))
                ' Str always uses a period and puts a leading space before positive numbers, which
                ' Trim removes.
                strImpo_IND = Str(dblImpo_IND).Trim

                DGW_CONTI.TextMatrix(iRow, 7) = strImpo_IND

                If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaSemplificata = True Then
                    pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi(iRow).Imposta = strImpo_IND
                    pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi(iRow).Aliquota = strAliqInde
                Else
                    pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi.DatiRiepilogo(iRow).Imposta = strImpo_IND
                    pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi.DatiRiepilogo(iRow).AliquotaIVA = strAliqInde
                End If

                ' Column 6 is highlighted when the tax was computed; in the other branch column 7
                ' gets the selector description or its previous text and column 6 is reset to the
                ' table string on white.
                DGW_CONTI.CellBack(iRow, 6, iRow, 6) = _accentColor

            Else

                DGW_CONTI.TextMatrix(iRow, 7) = str_Forse
                DGW_CONTI.TextMatrix(iRow, 6) = Resources2.StringTable.GetString2(1580)
                DGW_CONTI.CellBack(iRow, 6, iRow, 6) = Color.White

            End If

            ' With the unlock box checked, a column 3 value outside the three accepted table
            ' strings, and not empty, is replaced by the first of them.
            If chkSbloccaCelle.Checked = True Then

                If str_TTDATIESIG <> Resources2.StringTable.GetString2(342) And str_TTDATIESIG <> Resources2.StringTable.GetString2(64) And str_TTDATIESIG <> Resources2.StringTable.GetString2(106) And str_TTDATIESIG <> "" Then
                    str_TTDATIESIG = Resources2.StringTable.GetString2(342)
                    DGW_CONTI.TextMatrix(e.RowIndex, 7) = str_TTDATIESIG
                End If

                ' Ordinary invoices only: column 9 is coerced to one of two table values, anything
                ' else becoming the first, and the whole summary entry and the column 8 total are
                ' rewritten.
                If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria = True Then
                    str_Forse = DGW_CONTI.TextMatrix(e.RowIndex, 9).Trim.ToUpper
                    If Not (str_Forse = Resources2.StringTable.GetString2(360)) Then
                        If Not (str_Forse = Resources2.StringTable.GetString2(106)) Then str_Forse = Resources2.StringTable.GetString2(360)
                    End If
                    DGW_CONTI.TextMatrix(e.RowIndex, 9) = str_Forse

                    With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody)
                        .DatiBeniServizi.DatiRiepilogo(iRow).Natura = strIDNatura
                        .DatiBeniServizi.DatiRiepilogo(iRow).EsigibilitaIVA = str_TTDATIESIG
                        .DatiBeniServizi.DatiRiepilogo(iRow).ImponibileImporto = strImpo_FTE
                        .DatiBeniServizi.DatiRiepilogo(iRow).Imposta = strImpo_IND
                        .DatiBeniServizi.DatiRiepilogo(iRow).xxxVentilazione = str_Forse
                        DGW_CONTI.TextMatrix(iRow, 8) = Formatting.AmountFormatter.FormatDecimal(CDec(dblImpo_FTE + dblImpo_IND), 2)
                    End With
                End If

            End If


            Dim strTot__IND As String
            Dim strAliq_FTE As String
            Dim i As Integer

            strTot__IND = ""
            strAliq_IND = ""

            ' Builds two separator-prefixed digests over all rows with a rate: strTot__IND takes
            ' column 2 for rows whose rate fails IsFormattedCode and the rate for the others,
            ' while strAliq_IND takes column 6 only for rows whose rate passes it.
            For i = 0 To DGW_CONTI.RowCount - 1
                strAliq_FTE = DGW_CONTI.TextMatrix(i, 5).Trim
                strImpo_FTE = DGW_CONTI.TextMatrix(i, 2).Trim
                str_Forse = DGW_CONTI.TextMatrix(i, 6).Trim

                If Not (strAliq_FTE.Trim = "") Then

                    If AmountTools.AppHelpers.IsFormattedCode(strAliq_FTE) = False Then
                        strTot__IND = strTot__IND & Resources2.StringTable.GetString2(480) & strImpo_FTE
                    Else
                        strTot__IND = strTot__IND & Resources2.StringTable.GetString2(480) & strAliq_FTE
                        strAliq_IND = strAliq_IND & Resources2.StringTable.GetString2(480) & str_Forse
                    End If

                End If
            Next

            ' A negative caller row means there is no caller grid line to update.
            If pubRowGrigliaCaller >= 0 Then

                pubCallerForm.DGWLista.TextMatrix(pubRowGrigliaCaller, (pubColAggLeft + 9)) = strTot__IND
                pubCallerForm.DGWLista.TextMatrix(pubRowGrigliaCaller, (pubColAggLeft + 10)) = strAliq_IND

            End If

        End If

    End Sub


    ''' <summary>
    ''' The form closes only when ValidateTotals returns True.
    ''' </summary>
    Private Sub OnExitClick(sender As Object, e As EventArgs)
        If ValidateTotals() = True Then
            Me.Close()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' For ordinary invoices compares the sum of row totals plus the document rounding against the
    ''' document total plus the per-summary roundings. Example: rows 100+22 and 50+5 give 177, plus
    ''' rounding 0.01 makes 177.01; a total of 177 with no summary rounding shows a difference of
    ''' -0.01.
    ''' </summary>
    Private Function ValidateTotals() As Boolean

        If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria = True Then

            Try
                Dim dblArrotondamento As Decimal = CDec(Val(pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiGenerali.DatiGeneraliDocumento.Arrotondamento))
                Dim dblSommaArrotondamento As Decimal = 0

                For Each datiRiepilogo In pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi.DatiRiepilogo
                    dblSommaArrotondamento += CDec(Val(datiRiepilogo.Arrotondamento))
                Next

                Dim dblSommaNetti As Decimal = 0

                For i As Integer = 0 To DGW_CONTI.RowCount - 1
                    Dim codiceVoce As String = DGW_CONTI.TextMatrix(i, 0).Trim

                    ' Only rows whose column 0 code is exactly 7 characters count toward the sum.
                    If codiceVoce.Length = 7 Then
                        Dim imponibileVoce As String = DGW_CONTI.TextMatrix(i, 4).Trim
                        Dim impostaVoce As String = DGW_CONTI.TextMatrix(i, 7).Trim

                        Dim dblImponibileVoce As Double = Val(imponibileVoce)
                        Dim dblImpostaVoce As Double = Val(impostaVoce)

                        ' Math.Round on a Double rounds midpoints to even by default before the
                        ' value is added to the Decimal sum.
                        dblSommaNetti += Math.Round(dblImponibileVoce + dblImpostaVoce, 2)
                    End If
                Next

                dblSommaNetti += dblArrotondamento

                Dim importoTotaleDocumento As String = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento
                Dim dblImportoTotale As Decimal = CDec(Val(importoTotaleDocumento))

                dblImportoTotale += dblSommaArrotondamento

                If (dblSommaNetti <> dblImportoTotale) Then
                    MsgBox("Importo totale documento " & dblImportoTotale.ToString("C") & vbCrLf &
                           "Non concorda con il totale dei rateo " & dblSommaNetti.ToString("C") & vbCrLf &
                           "Differenza di: " & (dblImportoTotale - dblSommaNetti).ToString("C") & vbCrLf &
                           "", vbInformation, Resources2.StringTable.GetString2(854932))
                    Return (True)
                End If
            Catch ex As Exception
                ' Conversion or lookup errors are reported and the function falls through to its
                ' final return.
                MsgBox(ex.Message, vbCritical, Resources2.StringTable.GetString2(1720))
            End Try

        End If

        Return (True)
    End Function

    ''' <summary>
    ''' Escape and F10 both close through Close, so OnFormClosing still applies its checks.
    ''' </summary>
    Private Sub OnFormKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.Escape Then Me.Close()
        If e.KeyCode = Keys.F10 Then Me.Close()

    End Sub

    Private Sub OnFormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.FormClosing

        ' A failed row-count confirmation cancels the close and skips all saving.
        If Not (ConfirmRowCount() = True) Then
            e.Cancel = True
            Exit Sub
        End If

        If Not (pubCodCliente = "") Then


            Dim iNumVociInd As Integer = 0
            Dim bAliqIva_Check As Boolean
            Dim idx_Vociiva As Integer = 0


            ' Scans at most 51 summary entries, stopping at the end of the list, and counts those
            ' whose xxxIndetraibile value is above zero.
            For idx_Vociiva = 0 To 50

                Dim strAliqInde As String = ""
                Dim strCODIVAIND As String = ""

                If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria = True Then
                    With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody)
                        If Not (.DatiBeniServizi.DatiRiepilogo.Count > idx_Vociiva) Then Exit For
                        strAliqInde = .DatiBeniServizi.DatiRiepilogo(idx_Vociiva).xxxIndetraibile
                        strCODIVAIND = .DatiBeniServizi.DatiRiepilogo(idx_Vociiva).AliquotaIVA
                    End With
                Else
                    With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody)
                        If Not (.DatiBeniServizi.Count > idx_Vociiva) Then Exit For
                        strAliqInde = .DatiBeniServizi(idx_Vociiva).xxxIndetraibile
                        strCODIVAIND = .DatiBeniServizi(idx_Vociiva).Aliquota
                    End With
                End If


                If Val(strAliqInde) > 0 Then
                    iNumVociInd = iNumVociInd + 1
                    ' The first such entry sets both rate and code; any later one replaces only
                    ' the code with a table string while the first rate is kept. With no such
                    ' entry both keep their earlier values.
                    If iNumVociInd > 1 Then
                        pubCodIVAIND = Resources2.StringTable.GetString2(514)
                    Else
                        pubALIQINDE = strAliqInde
                        pubCodIVAIND = strCODIVAIND
                    End If
                End If
            Next


            bAliqIva_Check = False

            ' When the invoice already has a code, saving happens if the box is unchecked or the
            ' rate differs by numeric value; without a code, only if the box is checked.
            If Not (pubCallerForm.listaFATTURE(pubiIdxFT).CODIVA_IND = "") Then
                If Not (chkApplicaIndetraibilita.Checked = True) Or Not Val(pubCallerForm.listaFATTURE(pubiIdxFT).ALIQ_INDE) = Val(pubALIQINDE) Then
                    bAliqIva_Check = True
                End If
            Else
                If chkApplicaIndetraibilita.Checked = True Then
                    bAliqIva_Check = True
                End If
            End If


            If bAliqIva_Check = True Then
                ' memorizzo queste informazioni in testata
                pubCallerForm.listaFATTURE(pubiIdxFT).CODIVA_IND = pubCodIVAIND
                pubCallerForm.listaFATTURE(pubiIdxFT).ALIQ_INDE = pubALIQINDE

                ' The customer record is updated only when the batch opener succeeds and sx_Seek
                ' finds pubCodCliente (non-zero); sx_Close runs whenever the opener succeeded,
                ' found or not.
                If Global.Data.BatchRunner.RunOrderedPageBatch(Resources2.StringTable.GetString2(70), True) = True Then
                    If Apollo.ApolloAPI.sx_Seek(pubCodCliente) <> 0 Then
                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(655808), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(pubCodIVAIND))
                        Apollo.ApolloAPI.sx_Replace("CLIVAIND", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(pubALIQINDE))
                    End If
                    Apollo.ApolloAPI.sx_Close()
                End If

            End If

        End If


    End Sub

    ''' <summary>
    ''' After an edit, column 10 descriptions and column 6 values are clamped and copied to the
    ''' matching summary entry, then the VAT grids are refreshed for any column.
    ''' </summary>
    Private Sub OnContiCellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGW_CONTI.CellEndEdit
        Dim iCol As Integer = e.ColumnIndex
        Dim iRow As Integer = e.RowIndex
        If (e.ColumnIndex = 10) AndAlso pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria = True Then
            With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody)
                .DatiBeniServizi.DatiRiepilogo(iRow).xxxDeskAgg = DGW_CONTI.TextMatrix(iRow, iCol)
            End With
        ElseIf (e.ColumnIndex = 10) AndAlso pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaSemplificata = True Then
            With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody)
                .DatiBeniServizi(iRow).xxxDeskAgg = DGW_CONTI.TextMatrix(iRow, iCol)
            End With
        End If
        ' Column 6 is clamped to 0–100, e.g. "150" becomes "100" and "-3" becomes "0", then
        ' anything failing IsFormattedCode becomes "0" before it is stored as xxxIndetraibile.
        If (e.ColumnIndex = 6) Then
            Dim imposta As String = DGW_CONTI.TextMatrix(iRow, iCol)
            If Val(imposta) > 100 Then
                imposta = "100"
            End If
            If Val(imposta) < 0 Then
                imposta = "0"
            End If
            If Not AmountTools.AppHelpers.IsFormattedCode(imposta) Then
                imposta = "0"
            End If
            DGW_CONTI.TextMatrix(iRow, iCol) = imposta
            If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria = True Then
                With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody)
                    .DatiBeniServizi.DatiRiepilogo(iRow).xxxIndetraibile = imposta
                End With
            End If
            If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaSemplificata = True Then
                With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody)
                    .DatiBeniServizi(iRow).xxxIndetraibile = imposta
                End With
            End If
            ' Rebuilds only the caller's column pubColAggLeft + 10 digest from column 6 of rows
            ' whose column 5 rate passes IsFormattedCode, the same rule as strAliq_IND in the
            ' click handler.
            Dim stringaVociIVACalcolate As String = ""
            For idx_Vociiva As Integer = 0 To DGW_CONTI.RowCount - 1
                Dim strAliqInde As String
                Dim strCODIVAIND As String
                strAliqInde = DGW_CONTI.TextMatrix(idx_Vociiva, 5).Trim
                strCODIVAIND = DGW_CONTI.TextMatrix(idx_Vociiva, 6).Trim
                If AmountTools.AppHelpers.IsFormattedCode(strAliqInde) Then
                    stringaVociIVACalcolate &= Resources2.StringTable.GetString2(480) & strCODIVAIND
                End If
            Next
            If Not pubRowGrigliaCaller < 0 Then
                pubCallerForm.DGWLista.TextMatrix(pubRowGrigliaCaller, pubColAggLeft + 10) = stringaVociIVACalcolate
            End If
        End If
        ' Descriptions longer than 25 characters are cut to the first 25 in the grid and the
        ' result overwrites the value stored for column 10 above.
        If (e.ColumnIndex = 10) Then
            Dim Descrizione As String = DGW_CONTI.TextMatrix(iRow, iCol)
            If Descrizione.Length > 25 Then
                Descrizione = Descrizione.Substring(0, 25)
                DGW_CONTI.TextMatrix(iRow, iCol) = Descrizione
            End If
            If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria Then
                With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody)
                    .DatiBeniServizi.DatiRiepilogo(iRow).xxxDeskAgg = Descrizione
                End With
            End If
            If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaSemplificata Then
                With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody)
                    .DatiBeniServizi(iRow).xxxDeskAgg = Descrizione
                End With
            End If
        End If
        ' Runs after every end-edit, whichever column was changed.
        RefreshVatGrids()
    End Sub
End Class
End Namespace
