' Fills invoice grid rows with articles picked in a price-list dialog, and applies a line discount
' to qualifying rows. EditInvoiceRow sets SkipDateValidation as a re-entry guard and shows
' PriceListForm. It then positions on each chosen article with the sx_ calls and writes
' consecutive flexFatture rows and _gridCache entries for as long as the records keep the same
' code. The ReportExtraColumnAF area is read for article data, and Counter64 is read for a
' customer-specific cost; both are closed at the end. ApplyDiscountToRows writes the discount rate
' into column 11 and then recalculates the totals.
Option Explicit On
Imports Apollo.ApolloAPI
Imports AmountTools
Imports Formatting
Imports Resources2
Imports SessionState

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Returns nRiga when the dialog ends with ResultCode 27, and otherwise
	''' flexFatture.NextCurrentRow; when the guard is already set it exits at once and returns 0,
	''' the Integer default. bRichiesta forces the dialog's account code to string 30560 before the
	''' dialog is shown.
	''' </summary>
	Private Function EditInvoiceRow(ByVal nRiga As Short, ByVal bRichiesta As Boolean) As Integer
		Dim iCol As Integer
		Dim clw As Integer
		Dim sCodCliente As String
		Dim ix As Short
        Dim iAliquota As Integer
		Dim vArt As String = ""
        Dim rDescArt As Decimal
        Dim rPrzUnit As Decimal
        Dim rPrzTot As Decimal
        Dim DtScad As String
        Dim sCodCliFor2 As String
        Dim sCodICF As String
        Dim sDatiAgg As String = ""
        Dim sDeskArt As String
        Dim iMacchina As Integer
        Dim iSel As Integer
        Dim bAdd As Boolean
        Dim lRowRifPren As Integer = 0
        Dim sCaricoDaFare As String = ""
        Dim vArtCod As String
        Dim vArtDes As String
        Dim vArtIVA As String
        Dim vArtRifInt As String
        Dim vArtCodIVADef As String
        Dim vCliNew As String
        Dim vStoCosto As Decimal


        ' The flag is cleared on both normal return paths; if it stayed True, every later call
        ' would return 0 immediately without doing anything.
        If SkipDateValidation = True Then
            Exit Function
        Else
            SkipDateValidation = True
        End If

        clw = nRiga
        sCodCliFor2 = Trim(flexFatture.TextMatrix(nRiga, 0))

        ' When the trimmed cell is empty, the raw whitespace text is kept rather than an empty
        ' string.
        If Trim(sCodCliFor2) = "" Then
            sCodCliFor2 = flexFatture.TextMatrix(nRiga, 0)
        End If

        Dim Prenota As New App.PriceLists.PriceListForm
        With Prenota
            .DecimalPlaces = OperationMode
            ' Pads or cuts the code to exactly 13 characters: "AB12" becomes "AB12" plus 9 spaces,
            ' and a 15-character code keeps only its first 13.
            AppState.CurrentCode = Mid(Trim(sCodCliFor2) & Space(13), 1, 13)
            AppState.CurrentDescription = StringTable.GetString2(30560)
            AppState.AllSelected = False

            sCodCliente = Trim(txtCliente.Text)
            ' With a customer entered, the dialog's price-list frame is shown preloaded with that
            ' customer's code and description.
            If sCodCliente <> "" Then
                .FrameListino.Visible = True
                .chkListino.Checked = True
                .txtCodCliente.Text = sCodCliente
                .lblDeskCliente.Text = mskDeskConto.Text
            End If

            If bRichiesta Then
                AppState.CurrentCode = StringTable.GetString2(30560)
            End If
            .AccountCode = AppState.CurrentCode
            .Description2 = AppState.CurrentDescription
            .AllSelected = AppState.AllSelected

            .FoundCode = ""
            .EnableMultiFrame()
            .UpdateGroupFilter()
            ' The dialog opens only while Description2 still holds string 30560; the filter is
            ' first tried with the row's own code, and falls back to code 30560 if FlexConti then
            ' has no rows.
            If .Description2 = StringTable.GetString2(30560) Then
                AppState.CurrentCode = sCodCliFor2
                .AccountCode = sCodCliFor2
                .UpdateGroupFilter()
                If .FlexConti.RowCount = 0 Then
                    AppState.CurrentCode = StringTable.GetString2(30560)
                    .AccountCode = StringTable.GetString2(30560)
                    .UpdateGroupFilter()
                End If
                .ShowDialog()
            End If

            ix = .ResultCode
            ' Single mode takes one article from AccountCode, padded to 13 characters, and keeps
            ' FoundCode for column 7; multi mode repeats the loop DisplayOrder times, taking codes
            ' from AppState.ColumnHeaders.
            If Not .ConfirmOnSelect Then
                vArt = Mid(Trim(.AccountCode) & Space(13), 1, 13)
                sCaricoDaFare = .FoundCode
                iMacchina = 1
                bAdd = False
            Else
                bAdd = True
                iMacchina = .DisplayOrder
            End If

        End With
        ' Every dialog result is copied into locals above, so the form can be released before the
        ' grid is touched.
        Prenota.Close()
        Prenota.Dispose()

        ' ResultCode 27 writes string 480 into column 0 of the row, clears the guard and skips all
        ' table work.
        If ix = 27 Then
            flexFatture.TextMatrix(nRiga, 0) = StringTable.GetString2(480)
            SkipDateValidation = False
            Return nRiga
        End If

        lRowRifPren = nRiga

        ' Provisional value; it is replaced by the record's code when the article is found and
        ' written by the loop.
        flexFatture.TextMatrix(lRowRifPren, 0) = vArt

        Call Data.BatchRunner.RunPrimaryIndexedBatch("", True)

        Call Data.BatchRunner.OpenReportExtraColumnAFTable("", True)

        ' In multi mode nRiga is reset to lRowRifPren on each pass, so each article starts at the
        ' row after the last one written for the previous article.
        For iSel = 1 To iMacchina
            If bAdd Then
                vArt = AppState.ColumnHeaders(iSel)
                nRiga = lRowRifPren
            End If

            sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            ' A failed seek skips the article silently and writes no rows.
            If sx_Seek(vArt) <> 0 Then
                sDeskArt = sx_GetString(StringTable.GetString2(31190)).Trim

                ' Articles whose description starts with string 31202 are handed to
                ' ImportInvoiceRows instead of the row loop below.
                If Mid(sDeskArt, 1, 2) = StringTable.GetString2(31202) Then
                    Call ImportInvoiceRows(vArt, lRowRifPren, nRiga, sDatiAgg)
                Else
                    While True
                        ' Hard cap on grid rows; hitting it shows the message and stops filling,
                        ' leaving the rows already written in place.
                        If lRowRifPren > 1480 Then
                            QuickMastro.MsgBoxOverrides.MsgBox("Impossibile aggiungere altri Articoli al Documento." & vbCrLf & _
                                   "Il Numero massimo di righe consentito è esaurito." & vbCrLf & _
                                   "Salvare la Prima Parte e riprendere l'inserimento nel Documento lasciato aperto.", MsgBoxStyle.Critical, StringTable.GetString2(1720))
                            Exit While
                        End If

                        sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                        vArtCod = sx_GetString(StringTable.GetString2(31266))
                        ' Records are read in order after the seek; consecutive records with the
                        ' same code fill consecutive rows, and the first differing code ends the
                        ' loop.
                        If vArt = vArtCod Then
                            vArtDes = sx_GetString(StringTable.GetString2(31282))
                            vStoCosto = sx_GetDouble(StringTable.GetString2(28878))
                            vArtCodIVADef = sx_GetString(StringTable.GetString2(30308)).Trim
                            vArtIVA = sx_GetString(StringTable.GetString2(31298))
                            sCodICF = AppHelpers.CleanText(sx_GetString(StringTable.GetString2(31320)))
                            DtScad = sx_GetString(StringTable.GetString2(31342))
                            ' Str adds a leading space to non-negative numbers, so "12" becomes "
                            ' 12"; a negative value is replaced below by string 16796.
                            vArtRifInt = Str(Val(sx_GetString(StringTable.GetString2(29026))))
                            sDeskArt = sx_GetString(StringTable.GetString2(31190))
                            rPrzUnit = sx_GetDouble(StringTable.GetString2(45670))
                            rPrzTot = sx_GetDouble(StringTable.GetString2(45692))
                            rDescArt = sx_GetDouble(StringTable.GetString2(45714))

                            If Val(vArtRifInt) < 0 Then vArtRifInt = StringTable.GetString2(16796)
                            ' Switches to Counter64 to look up a cost keyed by customer plus
                            ' article; the area must be switched back (see below) before the next
                            ' read and skip.
                            sx_Select(Data.BatchRunner.Counter64)

                            ' With a prefix set, the lookup key uses string 31362 plus the prefix
                            ' instead of the typed customer code.
                            If _customerCodePrefix <> "" Then
                                vCliNew = StringTable.GetString2(31362) & _customerCodePrefix
                            Else
                                vCliNew = txtCliente.Text
                            End If
                            ' A VAT code typed on the form overrides the article's default code
                            ' for every row written.
                            If Trim(txtCodIVAPredf.Text) <> "" Then vArtCodIVADef = txtCodIVAPredf.Text
                            If sx_Seek(vCliNew & vArt) Then
                                vStoCosto = sx_GetDouble(StringTable.GetString2(31378))
                            End If

                            If Mid(sDeskArt, 1, 2) = StringTable.GetString2(31394) Then
                                vArtCod = StringTable.GetString2(30530)
                            End If

                            sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

                            ' Only the first row of each article gets full data; later records
                            ' with the same code get placeholder values. For example, three
                            ' matching records starting at row 5 give full data in row 5, while
                            ' rows 6 and 7 get code 30530 and only their own description and date,
                            ' leaving lRowRifPren at 8.
                            If lRowRifPren = nRiga Then
                                _gridCache(lRowRifPren, 1) = vArt
                                _gridCache(lRowRifPren, 2) = AmountFormatter.NormalizeDecimalText(rPrzUnit)
                                _gridCache(lRowRifPren, 3) = AmountFormatter.NormalizeDecimalText(rPrzTot)

                                flexFatture.TextMatrix(lRowRifPren, 0) = vArtCod
                                flexFatture.TextMatrix(lRowRifPren, 2) = StringTable.GetString2(16796)
                                If Mid(sDeskArt, 1, 2) = StringTable.GetString2(31394) Then
                                    flexFatture.TextMatrix(lRowRifPren, 2) = ""
                                    vArtRifInt = StringTable.GetString2(1580)
                                End If

                                flexFatture.TextMatrix(lRowRifPren, 3) = sCodICF
                                ' Columns 4 and 5 hold the same cost, with PaymentTermsDays
                                ' decimals and with 2 decimals respectively.
                                flexFatture.TextMatrix(lRowRifPren, 4) = AmountFormatter.FormatDecimal(vStoCosto, AppState.PaymentTermsDays)
                                flexFatture.TextMatrix(lRowRifPren, 5) = AmountFormatter.FormatDecimal(vStoCosto, 2)
                                flexFatture.TextMatrix(lRowRifPren, 6) = vArtCodIVADef
                                flexFatture.TextMatrix(lRowRifPren, 7) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(lRowRifPren, 11) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(lRowRifPren, 12) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(lRowRifPren, 13) = vArtRifInt

                                ' A VAT code that is numerically zero puts the dialog's FoundCode
                                ' in column 7; in multi mode FoundCode was never read, so this
                                ' writes an empty string.
                                If Val(vArtCodIVADef) = 0 Then flexFatture.TextMatrix(lRowRifPren, 7) = sCaricoDaFare

                                ' Scans at most 100 table entries and stops at the first match;
                                ' with no match, columns 9 and 10 keep their earlier contents.
                                For iCol = 1 To 100
                                    If _vatRateTable(1, iCol) = vArtCodIVADef Then
                                        iAliquota = CInt(Val(txtAliqRitAcc.Text))
                                        ' Column 9 is "S" only when the rate entry is flagged "N"
                                        ' and the withholding rate is above zero.
                                        If _vatRateTable(3, iCol) = "N" And iAliquota > 0 Then
                                            flexFatture.TextMatrix(lRowRifPren, 9) = "S"
                                        Else
                                            flexFatture.TextMatrix(lRowRifPren, 9) = StringTable.GetString2(1580)
                                        End If
                                        If _vatRateTable(4, iCol) = "N" Then
                                            flexFatture.TextMatrix(lRowRifPren, 10) = "S"
                                        Else
                                            flexFatture.TextMatrix(lRowRifPren, 10) = StringTable.GetString2(1580)
                                        End If
                                        Exit For
                                    End If
                                Next iCol
                            Else
                                _gridCache(lRowRifPren, 1) = StringTable.GetString2(30530)
                                _gridCache(lRowRifPren, 2) = StringTable.GetString2(1580)
                                _gridCache(lRowRifPren, 3) = StringTable.GetString2(1580)

                                flexFatture.TextMatrix(lRowRifPren, 0) = StringTable.GetString2(30530)
                                flexFatture.TextMatrix(lRowRifPren, 2) = ""
                                flexFatture.TextMatrix(lRowRifPren, 3) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(lRowRifPren, 4) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(lRowRifPren, 5) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(lRowRifPren, 6) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(lRowRifPren, 7) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(lRowRifPren, 9) = StringTable.GetString2(1580)
                                flexFatture.TextMatrix(lRowRifPren, 10) = StringTable.GetString2(1580)
                                flexFatture.TextMatrix(lRowRifPren, 11) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(lRowRifPren, 12) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(lRowRifPren, 13) = StringTable.GetString2(480)
                            End If

                            flexFatture.TextMatrix(lRowRifPren, 1) = vArtDes
                            flexFatture.TextMatrix(lRowRifPren, 8) = DtScad

                            'DIAMO AVANTI DI UNO
                            sx_Skip(1)

                            ' The grid row advances together with the record; reaching end of file
                            ' ends the loop after this row.
                            lRowRifPren += 1

                            If sx_Eof() Then Exit While

                        Else
                            Exit While
                        End If
                    End While

                    ' In modes 4 and 0 the cursor goes to the row after the last one written;
                    ' otherwise back to the starting row.
                    If AppState.RecentFiles(OperationMode) = 4 Or AppState.RecentFiles(OperationMode) = 0 Then
                        flexFatture.NextCurrentRow = lRowRifPren
                        flexFatture.NextCurrentCol = 0
                    Else
                        flexFatture.NextCurrentRow = clw
                        flexFatture.NextCurrentCol = 0
                    End If
                End If

            End If
        Next iSel

        ' Both areas are closed on every path after the dialog, including when no article was
        ' found.
        sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
        sx_Close()
        sx_Select(Data.BatchRunner.Counter64)
        sx_Close()

        SkipDateValidation = False

        ' The cursor row chosen inside the loop is the return value; if no rows were written, it
        ' is whatever NextCurrentRow held before the call.
        Return flexFatture.NextCurrentRow


    End Function

    ''' <summary>
    ''' Writes the rate from txtAliqSconto into column 11 of each non-blank row whose column 5
    ''' amount, rounded to 2 decimals, is at least the threshold. For example, with threshold 100
    ''' and a row of 150 that already has "5": checking chkScontoNonApplicato keeps the "5", while
    ''' leaving it unchecked overwrites it.
    ''' </summary>
    Private Sub ApplyDiscountToRows(sender As Object, e As EventArgs) Handles cmdSconto.Click
        ' Sconto in riga
        Dim nTempLordo As Decimal
        Dim iRow As Integer
        Dim sSconto As String
        Dim nSogliaImporto As Decimal
        Dim sTmp As String
        Dim sScontoRiga As String
        Dim bApplica As Boolean

        ' Val of an empty or non-numeric box gives 0, so every non-blank row then meets the
        ' threshold.
        nSogliaImporto = Val(txtImpMinSconto.Text)

        ' Val keeps only the leading number, so a non-numeric rate becomes "0" and clears the
        ' discount on qualifying rows.
        sTmp = Val(txtAliqSconto.Text)
        sSconto = AmountFormatter.NormalizeDecimalText(sTmp)

        With flexFatture
            For iRow = 0 To .RowCount - 1
                If Trim(.TextMatrix(iRow, 0)) <> "" Then
                    nTempLordo = Val(AmountFormatter.RoundToDecimals(.TextMatrix(iRow, 5), 2))

                    sScontoRiga = Trim(.TextMatrix(iRow, 11))
                    bApplica = False

                    If chkScontoNonApplicato.Checked And sScontoRiga <> "" Then
                        bApplica = True
                    End If
                    If nTempLordo >= nSogliaImporto And Not bApplica Then
                        .TextMatrix(iRow, 11) = sSconto
                    End If
                End If
            Next iRow
            ' The grid is repainted before the totals are recalculated from the updated column 11.
            .Invalidate()
        End With
        Call RecalculateInvoiceTotals(False)
    End Sub
End Class
End Namespace
