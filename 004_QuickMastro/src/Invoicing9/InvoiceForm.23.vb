' Saves the invoice being edited on the form, in three stages. First it checks the grid rows, the
' customer code, the dates and the instalment total, and stops with esito = 99 at the first
' failure. Then it copies each non-empty grid row into _invoiceRows, AmountList and PackageCounts
' (from index 1) and writes header records to the table chosen by SearchMode, one record per 15
' rows, after deleting any earlier records with the same invoice number. Finally it adds each
' article's grid amount to per-mode totals, exports the rows, saves the attachment, updates the
' customer and hands the order and estimate grids to ScheduleHelper.
Imports System.IO
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reports its outcome through esito: 99 when a check rejects the document, 1 after everything
    ''' is written. _isBusy is true while it runs and is cleared before each return. _invoiceRows,
    ''' AmountList and PackageCounts are filled from index 1 upward, so they must hold at least one
    ''' more slot than the number of non-empty grid rows.
    ''' </summary>
    Private Sub SaveInvoice(ByRef esito As Integer)

        Dim lIva1, lData, lPagina As Integer
        Dim rif, quantita As String
        Dim i, rv As Integer
        Dim cam, appo, appo2 As String
        Dim xdata, xrif As String

        Dim row, col As Integer
        Dim appo1, pn As String

        Dim nN As Integer

        Dim j As Integer
        Dim app As String

        Dim appQta, appDesc, barre As String
        Dim gdata, genere, clasfis As String
        Dim cliente, indiri As String
        Dim ok As Integer

        ' Every Exit Sub below sets _isBusy back to False before leaving, so the flag never stays
        ' raised after a rejected save.
        _isBusy = True

        ' Rows whose first column equals the marker text 31160 must carry a column 5 value that
        ' does not round to zero. The one exception is a column 11 value of 100. For example,
        ' 0.004 rounds to 0.00 and is rejected when column 11 holds 20, but accepted when it holds
        ' 100.
        For row = 0 To flexFatture.RowCount - 1
            cam = Trim(flexFatture.TextMatrix(row, 0))
            If cam = Trim(Resources2.StringTable.GetString2(31160)) Then
                appo1 = Formatting.AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(row, 5), 2)
                appo1 = Val(appo1)
                barre = Val(flexFatture.TextMatrix(row, 11))
                If appo1 = 0 And barre <> 100 Then
                    ' The message ends with that row's column 0 text. Rows after the failing one
                    ' are not examined.
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(97206) & cam, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    esito = 99
                    _isBusy = False
                    Exit Sub
                End If
            End If
        Next row

        '19/02/2014
        RecalculateTotals(False)
        '19/02/2014
        If Trim(Me.txtCliente.Text) = "" Then
            ' A blank customer code stops the save before any grid data is copied.
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(29288), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            esito = 99
            _isBusy = False
            Exit Sub
        End If

        ' IsDate follows the current culture, so the document date must parse in the user's date
        ' format.
        If IsDate(Me.txtDataDoc.Text) = True Then
        Else
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(29392), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Me.txtDataDoc.Focus()
            esito = 99
            _isBusy = False
            Exit Sub
        End If

        ' All four due-date boxes must hold valid dates, even those whose chkScade box is
        ' unticked. Focus goes to the document date box, not to the failing due-date box.
        If IsDate(Me.txtScade0.Text) = False Or IsDate(Me.txtScade1.Text) = False Or IsDate(Me.txtScade2.Text) = False Or IsDate(Me.txtScade3.Text) = False Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(94378), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Me.txtDataDoc.Focus()
            esito = 99
            _isBusy = False
            Exit Sub
        End If

        ' Here col is the grid row index and nN counts the stored rows. Blank rows are skipped, so
        ' _invoiceRows(1..nN) holds only non-empty rows, in grid order.
        row = 0
        nN = 0
        col = 0
        With flexFatture
            Do

                pn = Trim(.TextMatrix(col, 0))
                If Trim(pn) <> "" Then
                    nN = nN + 1
                    ' Field5 gets five spaces, the exact width of its slot in the fixed-width line
                    ' built for each record.
                    _invoiceRows(nN).Field5 = Space(5)
                    _invoiceRows(nN).Field1 = .TextMatrix(col, 0)
                    _invoiceRows(nN).Field2 = .TextMatrix(col, 1)
                    _invoiceRows(nN).Field12 = Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(col, 2))
                    _invoiceRows(nN).Field6 = .TextMatrix(col, 3)
                    _invoiceRows(nN).Field3 = Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(col, 5), 2)
                    '13/09/2012
                    _invoiceRows(nN).Field4 = .TextMatrix(col, 6)
                    appo1 = Trim(.TextMatrix(col, 11))
                    ' Space(1) makes Mid return a character even when column 11 is empty. When
                    ' that first character, upper-cased, matches text 106, the amount becomes 500
                    ' plus column 12, so a column 12 value of 4 stores 504. Otherwise column 11 is
                    ' read as a number.
                    If UCase(Mid(appo1 & Space(1), 1, 1)) = Resources2.StringTable.GetString2(106) Then
                        AmountList(nN) = 500 + Val(.TextMatrix(col, 12))
                    Else
                        AmountList(nN) = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(col, 11)))
                    End If
                    ' Val turns a blank or non-numeric column 13 into 0 packages.
                    PackageCounts(nN) = Val(.TextMatrix(col, 13))

                    ' Column 7 goes through NormalizeDecimalText only when Field4 (column 6) reads
                    ' as a nonzero number. Otherwise the trimmed text is kept as typed.
                    If Val(_invoiceRows(nN).Field4) <> 0 Then

                        _invoiceRows(nN).Field10 = Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(col, 7))

                    Else

                        _invoiceRows(nN).Field10 = Trim(.TextMatrix(col, 7))

                    End If

                    ' The number of decimals used to round column 4 comes from
                    ' SessionState.AppState.PaymentTermsDays.
                    _invoiceRows(nN).Field8 = Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(col, 4), SessionState.AppState.PaymentTermsDays)
                    '13/09/2012

                    If Val(.TextMatrix(col, 9)) = 0 Then
                        ' Field7 and Field11 are one-character flags: text 1580 when the column
                        ' reads as zero or non-numeric, text 16796 otherwise. Only the first
                        ' character survives in the record line.
                        _invoiceRows(nN).Field7 = Resources2.StringTable.GetString2(1580)
                    Else
                        _invoiceRows(nN).Field7 = Resources2.StringTable.GetString2(16796)
                    End If
                    If Val(.TextMatrix(col, 10)) = 0 Then
                        _invoiceRows(nN).Field11 = Resources2.StringTable.GetString2(1580)
                    Else
                        _invoiceRows(nN).Field11 = Resources2.StringTable.GetString2(16796)
                    End If

                End If

                col = col + 1
                ' The loop stops once col reaches RowCount, so every grid row is read.
                If col >= .RowCount Then Exit Do

            Loop

        End With

        ' A grid with no non-empty first column is rejected here, before any table is opened or
        ' any record is deleted.
        If nN = 0 Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(59302), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            esito = 99
            _isBusy = False
            Exit Sub
        End If

        '11/01/2013
        Dim vSomma As Decimal = 0
        ' Only the amounts of ticked instalments are added up, so an unticked box with a value
        ' does not count.
        For i = 0 To 3
            Dim appoSC As Decimal = 0
            If i = 0 And chkScade0.Checked Then appoSC = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
            If i = 1 And chkScade1.Checked Then appoSC = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad1.Text))
            If i = 2 And chkScade2.Checked Then appoSC = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad2.Text))
            If i = 3 And chkScade3.Checked Then appoSC = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad3.Text))
            vSomma += appoSC
        Next i
        ' The instalment sum is checked against txtNetto, the net amount due.
        Dim VLDocPrimaRata As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text))
        Dim xDifferenza As String = Math.Round(vSomma - VLDocPrimaRata, 2).ToString()

        ' A mismatch is rejected only when instalments exist and the rounded difference is more
        ' than 0.05. For example, with a net of 100.00, instalments of 60.00 and 40.02 differ by
        ' 0.02 and pass, while 60.00 and 40.10 differ by 0.10 and stop the save. With no ticked
        ' instalments, vSomma is 0 and the check is skipped.
        If (vSomma <> 0) _
           And (Not (Math.Round(vSomma, 2) = Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text)), 2))) _
           And (Math.Abs(Math.Round(vSomma - VLDocPrimaRata, 2)) > 0.05D) Then
            ' xDifferenza is instalments minus net, so it is positive when the instalments exceed
            ' the net amount.
            Dim msg As String = Resources2.StringTable.GetString2(91918) & xDifferenza _
                & Resources2.StringTable.GetString2(92044)
            MsgBoxOverrides.MsgBox(msg, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            esito = 99
            _isBusy = False
            Exit Sub
        End If
        '11/01/2013

        SubtractStockLines()

        'DOCUMENTO RIPARTIZIONE
        lData = 1
        ' lData is the first row index of the current page and lPagina its page number. Both
        ' advance once per record written.
        lPagina = 1

        ' appo is the attachment name written into each record and later passed to SaveDocument. A
        ' new progressive number is issued only when no name exists yet and ArticleFilter names an
        ' existing file. If AttachmentName is blank and that file is missing, appo stays blank and
        ' the document is not saved further down.
        If Trim(AttachmentName) = "" AndAlso ArticleFilter <> "" Then
            If File.Exists(ArticleFilter) = True Then
                appo = AmountTools.AppHelpers.NextProgressiveNumber()
            Else
                appo = AttachmentName
            End If
        Else
            appo = AttachmentName
        End If

        ' SearchMode selects which of four tables receives the invoice. Any other value opens none
        ' of them.
        Select Case SearchMode
            Case 1
                Call Data.BatchRunner.RunTertiaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
            Case 2
                Call Data.BatchRunner.RunQuaternaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
            Case 3
                Call Data.BatchRunner.RunQuinaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
            Case 4
                Call Data.BatchRunner.RunSenaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
        End Select
        ' Removes every record already stored under this invoice number and packs after each
        ' delete, so saving an invoice again replaces its pages instead of adding to them.
        Do While Apollo.ApolloAPI.sx_Seek(Me.InvoiceNumberBox.Text) <> 0
            sx_Delete()
            sx_Pack()
        Loop
        sx_Pack()

        rif = Me.InvoiceNumberBox.Text
        If nN > 0 Then
            ' If a record with this number can still be found, the save stops and all open tables
            ' are closed.
            If Apollo.ApolloAPI.sx_Seek(rif) <> 0 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(97452) & rif, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Apollo.ApolloAPI.sx_CloseAll()
                esito = 99
                _isBusy = False
                Exit Sub
            End If
            ' Each pass writes one header record carrying up to 15 rows. With nN = 32, pages 1, 2
            ' and 3 hold rows 1–15, 16–30 and 31–32, and the loop ends when lData reaches 46.
            Do
                Select Case SearchMode
                    Case 1
                        ' The target table is selected again on every pass, so each blank record
                        ' is appended to the table chosen by SearchMode.
                        Call sx_Select(Data.BatchRunner.Setting112)
                    Case 2
                        Call sx_Select(Data.BatchRunner.FourthPassCursor)
                    Case 3
                        Call sx_Select(Data.BatchRunner.FifthPassCursor)
                    Case 4
                        Call sx_Select(Data.BatchRunner.Setting110)
                End Select
                sx_AppendBlank()
                sx_Replace(Resources2.StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(94598)))
                sx_Replace(Resources2.StringTable.GetString2(29616), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(rif))
                ' The page number is padded to two characters, so page 1 is written through
                ' FormatPaddedValue(1, 2).
                sx_Replace(Resources2.StringTable.GetString2(29632), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatPaddedValue(lPagina, 2)))
                sx_Replace(Resources2.StringTable.GetString2(29648), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtCliente.Text))
                sx_Replace(Resources2.StringTable.GetString2(29926), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.mskDeskConto.Text))
                sx_Replace(Resources2.StringTable.GetString2(91086), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.mskDeskContoExtra.Text))
                sx_Replace(Resources2.StringTable.GetString2(91106), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me._txtIndirizzo_0.Text))
                sx_Replace(Resources2.StringTable.GetString2(91130), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me._txtIndirizzo_1.Text))
                sx_Replace(Resources2.StringTable.GetString2(91154), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me._txtIndirizzo_2.Text))
                ' This field is left blank when there is no ArticleFilter and IsAddingRow is set.
                ' In every other case it receives appo.
                If Trim(ArticleFilter) = "" And IsAddingRow = True Then
                    Call sx_Replace(Resources2.StringTable.GetString2(97532), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                Else
                    sx_Replace(Resources2.StringTable.GetString2(97532), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(appo))
                End If
                ' A three-way flag: chkIVAEsigDiff wins over chkSplitPayment, giving 16796. Split
                ' payment alone gives 106, and neither gives 1580.
                If chkIVAEsigDiff.CheckState = CheckState.Checked Then
                    sx_Replace(Resources2.StringTable.GetString2(77356), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
                Else
                    If chkSplitPayment.CheckState = CheckState.Checked Then
                        sx_Replace(Resources2.StringTable.GetString2(77356), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                    Else
                        sx_Replace(Resources2.StringTable.GetString2(77356), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                    End If
                End If
                '------------- INSERT CEE -------------
                Dim vCeeRD As String = Trim(UCase(Me.CeeBox2.Text))
                ' An empty CeeBox2 is replaced by the default text 360, so this field is never
                ' written blank.
                If vCeeRD = "" Then
                    vCeeRD = Resources2.StringTable.GetString2(360)
                End If
                sx_Replace(Resources2.StringTable.GetString2(94630), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vCeeRD))
                '-------------------------------------------------------------------------------
                sx_Replace(Resources2.StringTable.GetString2(91178), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtDestina0.Text))
                sx_Replace(Resources2.StringTable.GetString2(91198), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtDestina1.Text))
                sx_Replace(Resources2.StringTable.GetString2(91218), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtIndirizzoDesti0.Text))
                sx_Replace(Resources2.StringTable.GetString2(91240), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtIndirizzoDesti1.Text))
                sx_Replace(Resources2.StringTable.GetString2(91262), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtIndirizzoDesti2.Text))
                sx_Replace(Resources2.StringTable.GetString2(94650), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtDataSped.Text))
                sx_Replace(Resources2.StringTable.GetString2(85936), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.cmbVettore.Text))
                sx_Replace(Resources2.StringTable.GetString2(90406), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.cmbPagamento.Text))
                sx_Replace(Resources2.StringTable.GetString2(90428), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtCodPagamento.Text))
                sx_PutDouble(Resources2.StringTable.GetString2(94734), Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtRataScad0.Text)))
                sx_PutDouble(Resources2.StringTable.GetString2(94756), Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtRataScad1.Text)))
                sx_PutDouble(Resources2.StringTable.GetString2(94778), Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtRataScad2.Text)))
                sx_PutDouble(Resources2.StringTable.GetString2(94800), Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtRataScad3.Text)))
                ' These four fields are always written as eight spaces, and the four amount fields
                ' are always set to 0. The ticked due dates and amounts are written into the
                ' numbered fields by the loop that follows.
                sx_Replace(Resources2.StringTable.GetString2(94670), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Space(8)))
                sx_Replace(Resources2.StringTable.GetString2(94686), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Space(8)))
                sx_Replace(Resources2.StringTable.GetString2(94702), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Space(8)))
                sx_Replace(Resources2.StringTable.GetString2(94718), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Space(8)))
                sx_PutDouble(Resources2.StringTable.GetString2(94734), 0)
                sx_PutDouble(Resources2.StringTable.GetString2(94756), 0)
                sx_PutDouble(Resources2.StringTable.GetString2(94778), 0)
                sx_PutDouble(Resources2.StringTable.GetString2(94800), 0)
                ' kak numbers only the ticked instalments, so they land in consecutive fields. If
                ' boxes 0 and 2 are ticked, txtScade0 and its amount go to suffix 1, txtScade2 and
                ' its amount go to suffix 2, and suffixes 3 and 4 are not written. Both field
                ' names are built from kak before it is increased.
                Dim kak As Integer = 1
                For j = 0 To 3
                    Dim pdata As String = Resources2.StringTable.GetString2(91760) & kak.ToString()
                    Dim psca As String = Resources2.StringTable.GetString2(94842) & kak.ToString()
                    If j = 0 And chkScade0.Checked Then
                        sx_Replace(psca, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtScade0.Text))
                        sx_PutDouble(pdata, Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtRataScad0.Text)))
                        kak = kak + 1
                    End If
                    If j = 1 And chkScade1.Checked Then
                        sx_Replace(psca, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtScade1.Text))
                        sx_PutDouble(pdata, Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtRataScad1.Text)))
                        kak = kak + 1
                    End If
                    If j = 2 And chkScade2.Checked Then
                        sx_Replace(psca, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtScade2.Text))
                        sx_PutDouble(pdata, Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtRataScad2.Text)))
                        kak = kak + 1
                    End If
                    If j = 3 And chkScade3.Checked Then
                        sx_Replace(psca, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtScade3.Text))
                        sx_PutDouble(pdata, Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtRataScad3.Text)))
                        kak = kak + 1
                    End If
                Next j
                ' The document kind comes from optFattura: text 50566 when it is selected, text
                ' 94856 otherwise.
                If optFattura.Checked = True Then
                    sx_Replace(Resources2.StringTable.GetString2(61138), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(50566)))
                Else
                    sx_Replace(Resources2.StringTable.GetString2(61138), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(94856)))
                End If
                sx_Replace(Resources2.StringTable.GetString2(29676), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtDataDoc.Text))
                sx_Replace(Resources2.StringTable.GetString2(90406), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.cmbPagamento.Text))
                sx_Replace(Resources2.StringTable.GetString2(29694), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtNOTE1.Text))
                sx_Replace(Resources2.StringTable.GetString2(91306), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtNOTE2.Text))
                sx_Replace(Resources2.StringTable.GetString2(91320), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtNOTE3.Text))
                sx_Replace(Resources2.StringTable.GetString2(100064), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtConsegnaRichiesta.Text))
                sx_Replace(Resources2.StringTable.GetString2(100086), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtConsegnaPrevista.Text))
                sx_Replace(Resources2.StringTable.GetString2(100106), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtRiferimento.Text))
                '--------------------------------------------------------------------------------
                Dim accTQ As String = ""
                ' The total quantity is stored as the current-culture text of a Double. Val drops
                ' trailing zeros, so 12.50 is written as 12.5.
                accTQ = Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.TotalQuantityBox2.Text)).ToString
                sx_Replace(Resources2.StringTable.GetString2(94822), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(accTQ))
                ' The exchange rate is read with Val directly, without NormalizeDecimalText. Val
                ' reads only up to the first character it cannot parse.
                sx_PutDouble(Resources2.StringTable.GetString2(56436), Val(Me.txtChange_Val.Text))
                ' Rows lData to lData+14 fill slots r = 1 to 15 of this record. The last page
                ' stops early at nN.
                For i = lData To lData + 14
                    If i > nN Then Exit For
                    Dim r As Integer = i - lData + 1
                    Dim a111 As String
                    ' Builds a fixed-width line of 167 characters (13+70+16+10+5+5+1+16+16+7+1+7).
                    ' Each field is padded with spaces and cut to its width. Field10 comes before
                    ' Field9 in this layout.
                    a111 = Mid(_invoiceRows(i).Field1 & Space(13), 1, 13) _
                        & Mid(_invoiceRows(i).Field2 & Space(70), 1, 70) _
                        & Mid(_invoiceRows(i).Field3 & Space(16), 1, 16) _
                        & Mid(_invoiceRows(i).Field4 & Space(10), 1, 10) _
                        & Mid(_invoiceRows(i).Field5 & Space(5), 1, 5) _
                        & Mid(_invoiceRows(i).Field6 & Space(5), 1, 5) _
                        & Mid(_invoiceRows(i).Field7 & Space(1), 1, 1) _
                        & Mid(_invoiceRows(i).Field8 & Space(16), 1, 16) _
                        & Mid(_invoiceRows(i).Field10 & Space(16), 1, 16) _
                        & Mid(_invoiceRows(i).Field9 & Space(7), 1, 7) _
                        & Mid(_invoiceRows(i).Field11 & Space(1), 1, 1) _
                        & Mid(_invoiceRows(i).Field12 & Space(7), 1, 7)

                    ' The line's field name is text 29806 followed by r formatted with format text
                    ' 498. The amount field on the next line uses r.ToString() with no format.
                    sx_Replace((Resources2.StringTable.GetString2(29806)) & r.ToString(Resources2.StringTable.GetString2(498)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(a111))
                    sx_PutDouble(Resources2.StringTable.GetString2(29994) & r.ToString(), AmountList(i))
                    ' The package count is stored as text, through IntToText.
                    sx_Replace(Resources2.StringTable.GetString2(29026) & r.ToString(Resources2.StringTable.GetString2(498)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.IntToText(PackageCounts(i))))

                Next i

                ' The first two characters of the bank-account combo are read as a number, so "05
                ' ..." gives 5. A blank or non-numeric start gives 0, and that is replaced by 1.
                lIva1 = Val(Mid(UCase(Me.cmbContoBancarioPG.Text & Space(1)), 1, 2))
                If lIva1 = 0 Then
                    lIva1 = 1
                End If

                sx_Replace(Resources2.StringTable.GetString2(91334), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(lIva1.ToString().Trim()))
                sx_PutDouble(Resources2.StringTable.GetString2(94910), Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtTotSconto.Text)))
                sx_PutDouble(Resources2.StringTable.GetString2(94932), RoundingFactor)
                sx_PutDouble(Resources2.StringTable.GetString2(30010), Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtNonImponibile.Text)))
                sx_PutDouble(Resources2.StringTable.GetString2(28908), Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtIVA.Text)))
                sx_PutDouble(Resources2.StringTable.GetString2(30032), Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtImponibile.Text)))
                sx_PutDouble(Resources2.StringTable.GetString2(30056), Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtTotFattura.Text)))
                sx_PutDouble(Resources2.StringTable.GetString2(91512), Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtRitenuta.Text)))
                sx_PutDouble(Resources2.StringTable.GetString2(91532), Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtContributi.Text)))
                sx_PutDouble(Resources2.StringTable.GetString2(91556), Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtRivalsa.Text)))
                sx_PutDouble(Resources2.StringTable.GetString2(91574), Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtNetto.Text)))
                sx_Replace(Resources2.StringTable.GetString2(91588), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtAliqRitAcc.Text))
                sx_Replace(Resources2.StringTable.GetString2(91606), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtAliqRivalsa.Text))
                sx_Replace(Resources2.StringTable.GetString2(91624), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtAliqContrib.Text))
                sx_Replace(Resources2.StringTable.GetString2(91072), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtDataDoc.Text))
                sx_Replace(Resources2.StringTable.GetString2(29970), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtPIVA.Text))
                sx_Replace(Resources2.StringTable.GetString2(29946), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtCodFiscale.Text))
                sx_PutDouble(Resources2.StringTable.GetString2(91488), WithholdingTotal)
                sx_PutDouble(Resources2.StringTable.GetString2(91664), TaxableTotal)
                sx_PutDouble(Resources2.StringTable.GetString2(91688), IvaTotal)
                sx_PutDouble(Resources2.StringTable.GetString2(94956), NetTotal)
                sx_PutDouble(Resources2.StringTable.GetString2(94980), DiscountTotal)
                sx_PutDouble(Resources2.StringTable.GetString2(95004), ContributionsTotal)
                sx_Replace(Resources2.StringTable.GetString2(91646), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Me.txtAliqIVA.Text))
                ' Every page record carries the full row count nN, not just the number of rows on
                ' that page.
                sx_PutInteger(Resources2.StringTable.GetString2(29818), nN)
                sx_Replace(Resources2.StringTable.GetString2(59848), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ClientNote))
                Dim fle1, fle2 As String
                ' Both flag strings start from text 36966. Each ticked box then overwrites one
                ' position (1–3 in fle1, 1–2 in fle2) with text 16796. The Mid statement replaces
                ' characters in place and does not change the string's length.
                fle1 = Resources2.StringTable.GetString2(36966)
                fle2 = Resources2.StringTable.GetString2(36966)

                If chkRivRit.Checked = True Then
                    Mid(fle1, 1, 1) = Resources2.StringTable.GetString2(16796)
                End If

                If chkRivIVA.Checked = True Then
                    Mid(fle1, 2, 1) = Resources2.StringTable.GetString2(16796)
                End If

                If chkRivContrib.Checked = True Then
                    Mid(fle1, 3, 1) = Resources2.StringTable.GetString2(16796)
                End If

                If chkContriRit.Checked = True Then
                    Mid(fle2, 1, 1) = Resources2.StringTable.GetString2(16796)
                End If

                If chkContrIVA.Checked = True Then
                    Mid(fle2, 2, 1) = Resources2.StringTable.GetString2(16796)
                End If

                ' fleTrattCon defaults to 1580 and becomes 16796 only when chkTrattContrib is
                ' ticked.
                Dim fleTrattCon As String = Resources2.StringTable.GetString2(1580)
                If chkTrattContrib.Checked = True Then
                    fleTrattCon = Resources2.StringTable.GetString2(16796)
                End If

                sx_Replace(Resources2.StringTable.GetString2(91712), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fle2))
                sx_Replace(Resources2.StringTable.GetString2(91736), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fle1))
                sx_Replace(Resources2.StringTable.GetString2(77498), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fleTrattCon))

                sx_PutDouble(Resources2.StringTable.GetString2(77926), Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtAliqRifContrib.Text)))
                sx_PutDouble(Resources2.StringTable.GetString2(77950), Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtAliqRifRivalsa.Text)))
                sx_PutDouble(Resources2.StringTable.GetString2(77902), Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtAliqRifRitenuta.Text)))
                ' Each page is committed on its own before the next page's blank record is
                ' appended.
                sx_Commit()
                ' The loop stops once the next page's first row is past nN.
                lData = lData + 15
                lPagina = lPagina + 1
                If lData > nN Then Exit Do

            Loop

        End If

        ' Closes the invoice table after the last page has been written.
        Call sx_Close()

        '-----------------------------------------------------
        '-----------------------------------------------------
        lIva1 = Val(Mid(UCase(Me.cmbContoBancarioPG.Text & Space(1)), 1, 2))
        ' The combo number is worked out again in the same way, including the fallback to 1, to
        ' position the table opened next.
        If lIva1 = 0 Then
            lIva1 = 1
        End If

        Call Data.BatchRunner.RunUnorderedBatch("", True)
        ' Moves the just-opened table to record number lIva1 before the fields below are read.
        sx_Go(lIva1)

        gdata = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9270)).Trim
        genere = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9280)).Trim
        clasfis = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93864)).Trim

        xrif = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9258)).Trim
        xdata = CodeValues.DataHelper.DecodeField(xrif)

        appo2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(85588)).Trim
        ' The table is closed as soon as its values have been read.
        Call sx_Close()

        'RICHIAMO PER BLOCCO IVA DEL CLIENTE 26-12-2011
        If IsTaxExempt Then
            ' Runs only after the header records have been written and committed.
            ApplyPaymentsToBalances()
        End If
        '-----------------
        If IsAutoRounding Then
            ' The optional adjustments also run only after the invoice records are in place.
            ApplyDocumentAdjustments()
        End If

        With Me.flexFatture
            ' For each article row, the column 2 value is added to a running total in the article
            ' table. The total's field name is a base text plus SearchMode: 61256 for an invoice,
            ' 61206 otherwise. The sum is rounded to two decimals, so a stored 120.40 plus a row
            ' of 15.25 becomes 135.65.
            Call Data.BatchRunner.OpenReportExtraColumnAFTable(Resources2.StringTable.GetString2(70), True)
            For i1 As Integer = 0 To .RowCount - 1

                ' The lookup key is the trimmed column 0 text, padded or cut to 13 characters, the
                ' same width as in the record line.
                app = Mid(Trim(.TextMatrix(i1, 0)) & Space(13), 1, 13)
                Dim appPrezzoTot As Object = 0
                ' Blank rows and the two marker texts 31160 and 30530 are not articles and are
                ' skipped.
                If Trim(app) <> "" And Trim(app) <> Trim(Resources2.StringTable.GetString2(31160)) _
                    And Trim(app) <> Trim(Resources2.StringTable.GetString2(30530)) Then

                    appPrezzoTot = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(i1, 2)))
                    ' The article table is selected again for every row so that the seek and the
                    ' update act on it.
                    Call sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                    If sx_Seek(app) <> 0 Then

                        If Me.optFattura.Checked = True Then

                            cam = Resources2.StringTable.GetString2(61256) & Trim(SearchMode.ToString()) 'AcquistiC
                            Dim prodAcqC As Double = sx_GetDouble(cam)
                            sx_PutDouble(cam, Math.Round(prodAcqC + appPrezzoTot, 2))

                        Else 'DDT IN ENTRATA

                            cam = Resources2.StringTable.GetString2(61206) & Trim(SearchMode.ToString()) 'AcquistiD
                            Dim prodAcqD As Object = sx_GetDouble(cam)
                            sx_PutDouble(cam, Math.Round(prodAcqD + appPrezzoTot, 2))

                        End If

                        sx_Commit()

                    Else

                        ' An article code not found in the table only shows a message. The
                        ' remaining rows are still processed and the save goes on.
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(61274) & app, MsgBoxStyle.Information,
                                Resources2.StringTable.GetString2(53912))

                    End If
                End If
                '--- Fine inserimento identificativi Articoli
            Next i1
        End With

        ' The article table is selected explicitly before closing, so the close acts on that
        ' table.
        Call sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
        Call sx_Close()

        '----------------------------------------------------
        'Richiamo per Fatture inserite in file lineari 09/07/2013
        Call ExportGridRows(rif, SessionState.AppState.ClientNote,
                         SearchMode.ToString(Resources2.StringTable.GetString2(1580)))
        '----------------------------------------------------
        If Trim(appo) <> "" Then
            ' The document is saved only when appo is non-blank and either an ArticleFilter is
            ' given, or there is none and IsAddingRow is set.
            If (Trim(ArticleFilter) = "" And IsAddingRow = True) Or (Trim(ArticleFilter) <> "") Then
                AmountTools.AppHelpers.SaveDocument(ArticleFilter, appo)
            End If
        End If

        'nel caso sia chiuso un conto saldo inserisce lo status nella used intestato
        If ExchangeRateText <> SplitMode Then
            ' Runs only when ExchangeRateText differs from SplitMode. It then writes
            ' ExchangeRateText, followed by 50 spaces, into field 94010 of this customer's record,
            ' if that record is found.
            cliente = Trim(Me.txtCliente.Text)
            Call Data.BatchRunner.RunOrderedPageBatch(Resources2.StringTable.GetString2(70), True)
            If sx_Seek(cliente) <> 0 Then
                indiri = ExchangeRateText & Space(50)
                sx_Replace(Resources2.StringTable.GetString2(94010), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(indiri))
                sx_Commit()
            End If
            sx_Close()
        End If

        ' The invoice number plus text 330 is the key handed to all four ScheduleHelper calls. The
        ' estimate grid is saved between the two record updates, and the order grid is saved last.
        app = rif & Resources2.StringTable.GetString2(330)   'INTESTATARIO 1
        Lookup.ScheduleHelper.UpdateRecordsByKey(SearchMode, app)
        'Chiusura ordini
        Call Lookup.ScheduleHelper.SaveGridItems(SearchMode, app, flexPreventivi)
        'aggiorna ordini evasi
        Call Lookup.ScheduleHelper.UpdateRecordsByCode(SearchMode, app)
        Call Lookup.ScheduleHelper.SaveGridRecords(SearchMode, app, flexOrdini)

        'aggiorna ordini evasi

        ok = 0
        appQta = ""
        appDesc = ""

        ' Counts the order rows whose column 0 equals the number in text 8578 and whose column 1
        ' is non-blank. For the last such row it keeps the description and characters 9–10 of the
        ' column 2 text.
        For i = 0 To flexOrdini.RowCount - 1
            rv = CInt(Val(Trim(flexOrdini.TextMatrix(i, 0))))
            cam = Trim(flexOrdini.TextMatrix(i, 1))
            quantita = flexOrdini.TextMatrix(i, 2)
            If rv = CDbl(Resources2.StringTable.GetString2(8578)) And cam <> "" Then
                ok = ok + 1
                appDesc = cam
                appQta = Mid(quantita, 9, 2)
            End If

        Next i
        If ok = 1 Then

        End If

        ' The confirmation appears only after every table write and ScheduleHelper call above has
        ' run. esito is then set to 1.
        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(29838), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        esito = 1
        _isBusy = False


    End Sub



End Class
End Namespace
