Imports Accounting
Imports AmountTools
Imports ApolloFormatting
Imports Calculations
Imports Data
Imports DatabaseAccess
Imports DataFileTools
Imports Dialogs
Imports Formatting
Imports MessageDialogs
Imports ModeRouting
Imports QuickMastro
Imports SessionState

Namespace Invoicing6
    Partial Friend Class InvoiceEntryForm
        Inherits Form

        ''' <summary>
        ''' Reports the outcome through the ByRef flag rather than a return value. The flag is
        ''' cleared first and set only after every record, the balance update and the optional
        ''' exports are done. Each validation failure, a failed PostEntries, a failed table open and
        ''' a blocking mode status therefore all leave it False. A False result that comes after
        ''' PostEntries has run does not mean that nothing was posted.
        ''' </summary>
        Private Sub SaveShippingDocument(ByRef saved As Boolean)

            Dim customsCode As String, notePath As String, vatCodeText As String
            Dim modeStatus As Integer
            Dim accountCode As String, amountText As String, flagText As String
            Dim detailText As String, costCenter As String, extraFlag As String, rowDescription As String
            Dim totalAmount As Decimal
            Dim regDateText As String, docDateText As String, firstMovementCode As String
            Dim Risposta As Integer
            Dim rowVat As Decimal
            Dim rowIndex As Integer, gridRow As Integer, CurrentRow As Integer
            Dim shippingDescription As String, customsDescription As String, operationDescription As String
            Dim vatDate As String, regDate As String, DataRif As String
            Dim totale As Decimal

            ' The three VAT account codes are read once into fields. _postalCode, _country and
            ' _taxCode become the accounts of the VAT lines for the invoice, customs and shipping
            ' documents respectively. Each is padded or cut to seven characters when it is used.
            _postalCode = Me.txtCodIVAACQ.Text.Trim
            _country = Me.txtCodIVAACQ2.Text.Trim
            _taxCode = Me.txtCodIVAACQ3.Text.Trim
            saved = False
            ' customsCode is not assigned again in this method. It is written with two trailing
            ' spaces into the invoice record. The later comparison with the same string-table
            ' entry, which decides whether the note record is written, therefore compares equal
            ' values.
            customsCode = Resources2.StringTable.GetString2(396)
            ' Collects one classConti movement for each account line posted across all three
            ' documents, in posting order per document: header account, the nine rows, then the
            ' VAT account. Lines with a blank account code are skipped. The list reaches
            ' LedgerDatabase.UpdateAccountBalances only after every record is written, so any exit
            ' before that point leaves balances untouched.
            Dim Movimenti As New List(Of classConti) 'contiene tutti i movimenti da fare
            ' Arrays declared with upper bound 9 have ten slots. The grid loops fill, and later
            ' read, slots 1 to 9 from grid rows 0 to 8, so slot n always holds grid row n-1.
            ' vParLineeIVA keeps the raw VAT code text of each invoice row. That text decides
            ' whether the row's VAT amount is normalised, and it is also written as the
            ' six-character VAT code field.
            Dim vParLineeIVA(9) As String
            Dim vParLineeIVA_DOGANA(9) As String
            Dim vParLineeIVA_SPEDIZ(9) As String
            ' Each element splits one grid row into char-array parts. Part1 is the account (column
            ' 0), Part2 the taxable amount (column 2), Part3 the VAT code (column 3) and Part4 the
            ' VAT amount (column 4). Part5 is a one-character flag derived from column 6, and
            ' Part7 the description (column 5). Part6 is never assigned in this method, yet it is
            ' written as the debit/credit flag of every row line, so its content is whatever the
            ' array holds before the grid copy.
            Dim CSRig(9) As RecordExporter.FixedCharLayoutOne
            Dim CSRig_DOGANA(9) As RecordExporter.FixedCharLayoutOne
            Dim CSRig_SPEDIZ(9) As RecordExporter.FixedCharLayoutOne
            ' stImp keeps the untrimmed column-5 text of each invoice row. It is written into the
            ' per-row field next to each invoice row line, whereas customs and shipping rows write
            ' their Part7 there instead.
            Dim stImp(9) As Object

            ' _website holds the shipping document date text. It supplies the document date of the
            ' customs Setting144 record and of both shipping records, sliced into day, month and
            ' year in the same way as the other dates.
            _website = txtDataDocSped.Text                'data del documento di spedizione
            ' ApplyFormatMasks receives the three row arrays before any grid value is copied into
            ' them, so the copies below overwrite whatever it leaves in Part1 to Part5 and Part7.
            ' The installment refresh runs before any validation, so it happens even when the save
            ' is then rejected.
            Call ApplyFormatMasks(CSRig, CSRig_DOGANA, CSRig_SPEDIZ)
            Call RefreshInstallments()
            ' _currentKey is cleared on every attempt, including attempts that fail validation a
            ' few lines later.
            _currentKey = ""
            Dim intStat As Short

            ' Four header values are required, checked in this order: the invoice number, the
            ' txtNumBolla number, the shipper account and the customs account. The first empty one
            ' shows its message and ends the method before any total, date or grid is examined.
            ' The invoice number is compared untrimmed, so a value made only of spaces passes this
            ' check.
            If mskNumFT.Text = "" Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(498140), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If
            If Trim(txtNumBolla.Text) = "" Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(498220), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If
            If Trim(txtCodSpedizioniere.Text) = "" Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(496996),
                         MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If

            If Trim(txtCodDogana.Text) = "" Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(497118),
                         MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If

            ' Val reads only '.' as the decimal point and stops at the first character it cannot
            ' parse. Every amount text in this method therefore goes through NormalizeDecimalText
            ' before Val. This header value is checked against the grid sum below.
            Dim totaleDogana As Decimal = Val(AmountFormatter.NormalizeDecimalText(Me.txtTotDogana.Text))                    'totale dogana
            'ricalcolo del totale dogana leggendo le righe di FlexFA_DOGANA, visto che potrebbero esserci stati cambiamenti
            Dim TOTSpedizione As Decimal
            Dim TOTDogana_PreNuovoImporto As Decimal, TOTDogana As Decimal
            TOTDogana_PreNuovoImporto = 0
            TOTDogana = 0

            Dim Conversione As New DateFormatter
            Dim firstAccount As String, sImp As String
            Dim invoiceVat As Decimal, invoiceTaxable As Decimal
            Dim customsVat As Decimal, customsTaxable As Decimal
            Dim shippingVat As Decimal, shippingTaxable As Decimal
            Dim savedAttachment As String, movementType1 As String, movementType2 As String, movementType3 As String
            Dim movimento As classConti
            Dim catMovement As String, lastMovement As String
            Dim movementNumber1 As String, movementNumber2 As String, movementNumber3 As String
            Dim IVA_DIFF As String

            ' Sums column 2 into TOTDogana_PreNuovoImporto and column 4 into TOTDogana over every
            ' row of the customs grid. This covers all rows, not only the nine rows copied later.
            For CurrentRow = 0 To FlexFA_DOGANA.RowCount - 1
                TOTDogana_PreNuovoImporto = TOTDogana_PreNuovoImporto + Val(AmountFormatter.NormalizeDecimalText(FlexFA_DOGANA.TextMatrix(CurrentRow, 2)))
                TOTDogana = TOTDogana + Val(AmountFormatter.NormalizeDecimalText(FlexFA_DOGANA.TextMatrix(CurrentRow, 4)))
            Next CurrentRow

            ' The typed customs total must equal the grid sum to the cent. Example: rows of 100.00
            ' + 22.00 and 50.00 + 0 give 150.00 and 22.00, so a header of 172.00 passes. A header
            ' of 171.50 shows a message containing the header total, formatted with entry 31134,
            ' and stops the save.
            If Math.Round(totaleDogana, 2) <> Math.Round(TOTDogana + TOTDogana_PreNuovoImporto, 2) Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(497302) & Conversione.Format(totaleDogana, Resources2.StringTable.GetString2(31134)) & Resources2.StringTable.GetString2(497358), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If

            ' Each header total is rounded to two decimals before the zero test, so a customs
            ' total of 0.004 counts as missing. The customs, shipping and invoice totals are
            ' tested in that order, and the first zero stops the save.
            totale = Math.Round(Val(AmountFormatter.NormalizeDecimalText(Me.txtTotDogana.Text)), 2)
            If totale = 0 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(497584),
                       MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If

            totale = Math.Round(Val(AmountFormatter.NormalizeDecimalText(Me.txtTotaleSpedizione.Text)), 2)
            If totale = 0 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(497714),
                       MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If

            totale = Math.Round(Val(AmountFormatter.NormalizeDecimalText(Me.txtTotFattura.Text)), 2)
            If totale = 0 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(497714),
                       MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If

            ' Zero was rejected just above, so this test catches only negative invoice totals.
            If totale < 0 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(491488), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If

            ' A row that names an account but has no VAT code stops the save. Every grid row is
            ' checked here, including rows beyond the nine that are copied later. Str gives the
            ' zero-based row index with a leading space, so a problem in the first grid row is
            ' reported as ' 0'.
            For CurrentRow = 0 To FlexFA.RowCount - 1
                If FlexFA.TextMatrix(CurrentRow, 0).Trim <> "" And FlexFA.TextMatrix(CurrentRow, 3).Trim = "" Then
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(491766) & Str(CurrentRow) &
                       Resources2.StringTable.GetString2(491818),
                       MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    Exit Sub
                End If
            Next CurrentRow

            ' The three dates are rewritten in place with format entry 1090 before validation.
            ' Later code slices these texts at characters 1–2, 4–5 and 7–10, both to build
            ' eight-character dates and to take the VAT month and year. It therefore depends on
            ' the positions this format produces.
            mskDataDoc.Text = Conversione.Format(mskDataDoc.Text, Resources2.StringTable.GetString2(1090))      'data del documento
            mskDataReg.Text = Conversione.Format(mskDataReg.Text, Resources2.StringTable.GetString2(1090))      'data di registrazione
            txtDataIVA.Text = Conversione.Format(txtDataIVA.Text, Resources2.StringTable.GetString2(1090))      'data di registrazione iva

            ' DataRif becomes the VAT reference year written into all three Setting144 records.
            ' When the list frame is hidden it is characters 7 to 10 of the VAT date; otherwise it
            ' is the year typed in txtAnnoFatRif.
            If Not frameElenchi.Visible Then
                DataRif = Mid(txtDataIVA.Text & Space(7), 7, 4)
            Else
                DataRif = txtAnnoFatRif.Text
            End If

            ' When either date is invalid, only a dialog is shown. There is no Exit Sub here
            ' because all posting sits in the Else branch. If both dates are invalid, the
            ' document-date message replaces the registration-date one and focus ends on the
            ' document date.
            If Not IsDate(mskDataReg.Text) Or Not IsDate(mskDataDoc.Text) Then
                Dim frmMessage As New MessageDialog
                If Not IsDate(mskDataReg.Text) Then
                    frmMessage.lblTesto.Text = Resources2.StringTable.GetString2(491850)
                    mskDataReg.Focus()
                End If
                If Not IsDate(mskDataDoc.Text) Then
                    frmMessage.lblTesto.Text = Resources2.StringTable.GetString2(491976)
                    mskDataDoc.Focus()
                End If
                frmMessage.ShowDialog()
            Else
                ' These fields keep the formatted dates for the rest of the method. The first
                ' record of each document uses _registrationDate. The three Setting144 records
                ' take their registration-date field from the VAT date instead.
                _documentDate = mskDataDoc.Text
                _registrationDate = mskDataReg.Text

                ' CheckAgainstConfiguredDates reports through intStat. Status 3 blocks the save
                ' unless AllowOverwrite or SkipValidation2 is set. In the blocking case only the
                ' message is shown, and because everything else is in the Else branch the method
                ' then ends without posting.
                DateChecks.CheckAgainstConfiguredDates(_registrationDate, intStat)
                If intStat = 3 And Not AllowOverwrite And Not SkipValidation2 Then
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(492098), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Else
                    ' intStat is reused here. A result of 1 from comparing the document date with
                    ' the registration date rejects the entry.
                    DateChecks.IsSecondDateEarlier(_documentDate, _registrationDate, intStat)
                    If intStat = 1 Then
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(324182), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                        Exit Sub
                    End If

                    ' The header account must have at least seven characters after trimming,
                    ' matching the seven-character account slot of every record line. Example:
                    ' '1234' is rejected. '12345678' passes and is later written as '1234567',
                    ' because Mid keeps only the first seven characters.
                    If Trim(Me.txtCodConto.Text) = "" _
                        Or Len(Trim(Me.txtCodConto.Text)) < 7 Then
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(492538),
                        MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                        Exit Sub
                    End If

                    ' Only the first invoice grid row is required to carry an account of seven or
                    ' more characters. The customs and shipping grids get no such check, and their
                    ' blank rows are still written as padded lines.
                    firstAccount = FlexFA.TextMatrix(0, 0).Trim
                    If firstAccount = "" _
                        Or Len(firstAccount) < 7 Then
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(492628),
                        MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                        Exit Sub
                    End If

                    ' Third date check: a result of 1 from comparing the registration date with
                    ' the VAT date stops the save.
                    regDate = mskDataReg.Text
                    vatDate = txtDataIVA.Text
                    DateChecks.IsSecondDateEarlier(regDate, vatDate, intStat)
                    If intStat = 1 Then
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(497830), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                        Exit Sub
                    End If

                    ' operationDescription describes the invoice records. It is also the fixed
                    ' 14-character description on the VAT lines of all three documents.
                    ' customsDescription has its first three characters replaced before the
                    ' customs records are written.
                    operationDescription = mskDeskOp.Text
                    customsDescription = txtDeskFT_Dogana.Text

                    ' Copies invoice grid rows 0–8 into slots 1–9, regardless of how many rows the
                    ' grid holds. The taxable amount is always normalised; the VAT amount is
                    ' normalised only when the VAT code reads as a nonzero number. Example: code
                    ' '22' gives Val 22, so the column-4 text is normalised; an empty code gives
                    ' 0, so the text is stored as typed.
                    For gridRow = 0 To 8
                        CSRig(gridRow + 1).Part1 = CType(FlexFA.TextMatrix(gridRow, 0), Char())
                        CSRig(gridRow + 1).Part2 = CType(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(gridRow, 2)), Char())
                        CSRig(gridRow + 1).Part3 = CType(FlexFA.TextMatrix(gridRow, 3), Char())
                        vParLineeIVA(gridRow + 1) = FlexFA.TextMatrix(gridRow, 3)   'prendo il codice IVA dell'acquisito
                        If Val(vParLineeIVA(gridRow + 1)) = 0 Then              'non esiste il codice IVA
                            CSRig(gridRow + 1).Part4 = CType(FlexFA.TextMatrix(gridRow, 4), Char())
                        Else
                            sImp = AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(gridRow, 4))
                            CSRig(gridRow + 1).Part4 = CType(sImp, Char())
                        End If

                        ' A row whose column 6 contains string-table entry 8578 gets entry 106 in
                        ' Part5; every other row gets entry 360. This one-character value fills
                        ' the cost-centre position of the row line.
                        If FlexFA.TextMatrix(gridRow, 6).Contains(Resources2.StringTable.GetString2(8578)) Then         'tipo det/ind
                            CSRig(gridRow + 1).Part5 = CType(Resources2.StringTable.GetString2(106), Char())        'centro di costo: costo
                        Else
                            CSRig(gridRow + 1).Part5 = CType(Resources2.StringTable.GetString2(360), Char())
                        End If

                        CSRig(gridRow + 1).Part7 = CType(FlexFA.TextMatrix(gridRow, 5), Char())
                        stImp(gridRow + 1) = FlexFA.TextMatrix(gridRow, 5)
                    Next gridRow

                    ' Same copy for the customs grid, with two differences: the description in
                    ' Part7 is trimmed, and nothing goes into stImp. Customs rows later write
                    ' Part7 itself into the per-row field.
                    For gridRow = 0 To 8
                        CSRig_DOGANA(gridRow + 1).Part1 = CType(FlexFA_DOGANA.TextMatrix(gridRow, 0), Char())
                        CSRig_DOGANA(gridRow + 1).Part2 = CType(AmountFormatter.NormalizeDecimalText(FlexFA_DOGANA.TextMatrix(gridRow, 2)), Char())
                        CSRig_DOGANA(gridRow + 1).Part3 = CType(FlexFA_DOGANA.TextMatrix(gridRow, 3), Char())
                        vParLineeIVA_DOGANA(gridRow + 1) = FlexFA_DOGANA.TextMatrix(gridRow, 3)   'prendo il codice IVA dell'acquisito
                        If Val(vParLineeIVA_DOGANA(gridRow + 1)) = 0 Then
                            CSRig_DOGANA(gridRow + 1).Part4 = CType(FlexFA_DOGANA.TextMatrix(gridRow, 4), Char())
                        Else
                            CSRig_DOGANA(gridRow + 1).Part4 = CType(AmountFormatter.NormalizeDecimalText(FlexFA_DOGANA.TextMatrix(gridRow, 4)), Char())
                        End If

                        If FlexFA_DOGANA.TextMatrix(gridRow, 6).Contains(Resources2.StringTable.GetString2(8578)) Then         'tipo det/ind
                            CSRig_DOGANA(gridRow + 1).Part5 = CType(Resources2.StringTable.GetString2(106), Char())        'centro di costo: costo
                        Else
                            CSRig_DOGANA(gridRow + 1).Part5 = CType(Resources2.StringTable.GetString2(360), Char())
                        End If

                        CSRig_DOGANA(gridRow + 1).Part7 =
                                                CType(Trim(FlexFA_DOGANA.TextMatrix(gridRow, 5)), Char())
                    Next gridRow

                    ' Same copy for the shipping grid, with the description trimmed as for
                    ' customs.
                    For gridRow = 0 To 8
                        CSRig_SPEDIZ(gridRow + 1).Part1 = CType(FlexFA_SPEDIZ.TextMatrix(gridRow, 0), Char())
                        CSRig_SPEDIZ(gridRow + 1).Part2 = CType(AmountFormatter.NormalizeDecimalText(FlexFA_SPEDIZ.TextMatrix(gridRow, 2)), Char())
                        CSRig_SPEDIZ(gridRow + 1).Part3 = CType(FlexFA_SPEDIZ.TextMatrix(gridRow, 3), Char())
                        vParLineeIVA_SPEDIZ(gridRow + 1) = FlexFA_SPEDIZ.TextMatrix(gridRow, 3)   'prendo il codice IVA dell'acquisito
                        If Val(vParLineeIVA_SPEDIZ(gridRow + 1)) = 0 Then              'non esiste il codice IVA
                            CSRig_SPEDIZ(gridRow + 1).Part4 = CType(FlexFA_SPEDIZ.TextMatrix(gridRow, 4), Char())
                        Else
                            CSRig_SPEDIZ(gridRow + 1).Part4 = CType(AmountFormatter.NormalizeDecimalText(FlexFA_SPEDIZ.TextMatrix(gridRow, 4)), Char())
                        End If
                        If FlexFA_SPEDIZ.TextMatrix(gridRow, 6).Contains(Resources2.StringTable.GetString2(8578)) Then         'tipo det/ind
                            CSRig_SPEDIZ(gridRow + 1).Part5 = CType(Resources2.StringTable.GetString2(106), Char())        'centro di costo: costo
                        Else
                            CSRig_SPEDIZ(gridRow + 1).Part5 = CType(Resources2.StringTable.GetString2(360), Char())
                        End If
                        CSRig_SPEDIZ(gridRow + 1).Part7 =
                                 CType(Trim(FlexFA_SPEDIZ.TextMatrix(gridRow, 5)), Char())
                    Next gridRow

                    '********************************************************************************************************************
                    'CONTROLLI PRIMA DI TRASFERIRE LA PRIMA NOTA
                    '********************************************************************************************************************

                    Dim Controllo_IVA As Decimal

                    'IMPONIBILI_______________________________________________________________________________________
                    invoiceVat = 0
                    invoiceTaxable = 0
                    ' Checks each of the nine invoice slots. A taxable amount above
                    ' AppState.Increment stops the save, and the message shows that limit. The VAT
                    ' amount is added only when the row's VAT code reads as nonzero, while the
                    ' taxable amount is always added. Example: 100.00 with code 22 and VAT 22.00,
                    ' plus 50.00 with no code and 5.00 typed as VAT, give taxable 150.00 and VAT
                    ' 22.00.
                    For rowIndex = 1 To 9                       'cicla sul file per controllare
                        If Math.Round(Val(New String(CSRig(rowIndex).Part2)), 2) > AppState.Increment Then
                            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(134112) & AppState.Increment,
                                       MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                            Exit Sub
                        End If
                        If Val(New String(CSRig(rowIndex).Part3)) <> 0 Then
                            rowVat = Math.Round(Val(New String(CSRig(rowIndex).Part4)), 2)
                            invoiceVat = Math.Round(invoiceVat + rowVat, 2)
                        End If
                        invoiceTaxable = invoiceTaxable + Math.Round(Val(New String(CSRig(rowIndex).Part2)), 2)
                    Next rowIndex

                    ' The invoice total is reread and rounded, then tested for a negative sign and
                    ' against the same AppState.Increment limit that each row has to respect.
                    totale = Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)), 2)              'importo carichi
                    If totale < 0 Then
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(491488),
                                       MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                        Exit Sub
                    End If
                    If totale > AppState.Increment Then
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(134112) & AppState.Increment,
                                          MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                        Exit Sub
                    End If
                    ' A mismatch between taxable plus VAT and the total opens a popup showing the
                    ' difference. Example: a total of 180.00 against 150.00 + 22.00 shows 8.00.
                    ' Only the F7 close code lets posting continue. Escape asks whether to close
                    ' the form, and Yes closes every open file and the form. No, or any other key,
                    ' simply ends the method.
                    If Math.Round(invoiceVat + invoiceTaxable, 2) <> Math.Round(totale, 2) Then
                        Controllo_IVA = Math.Round(totale - (invoiceVat + invoiceTaxable), 2)
                        Dim messaggio As String = Resources2.StringTable.GetString2(497956) & Controllo_IVA
                        Dim frm As New MessagePopupForm
                        frm.lblTesto.Text = Resources2.StringTable.GetString2(324728) & messaggio & Resources2.StringTable.GetString2(498038)
                        frm.ShowDialog()
                        Risposta = frm.CloseCode
                        frm.Close()
                        If Risposta = Keys.Escape Then
                            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(60628), MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(324822)) = MsgBoxResult.Yes Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                Me.Visible = False
                                Me.Close()
                                Exit Sub
                            End If
                        End If
                        If Risposta <> Keys.F7 Then
                            Exit Sub
                        End If
                    End If

                    'DOGANA_______________________________________________________________________________________
                    customsVat = 0
                    ' The customs slots go through the same limit and sum checks as the invoice.
                    ' Here the comparison is against the customs total.
                    customsTaxable = 0
                    For rowIndex = 1 To 9                       'cicla sul file per controllare
                        If Math.Round(Val(New String(CSRig_DOGANA(rowIndex).Part2)), 2) > AppState.Increment Then
                            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(134112) & AppState.Increment,
                                       MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                            Exit Sub
                        End If
                        If Val(New String(CSRig_DOGANA(rowIndex).Part3)) <> 0 Then
                            rowVat = Math.Round(Val(New String(CSRig_DOGANA(rowIndex).Part4)), 2)
                            customsVat = Math.Round(customsVat + rowVat, 2)
                        End If
                        customsTaxable = customsTaxable + Math.Round(Val(New String(CSRig_DOGANA(rowIndex).Part2)), 2)
                    Next rowIndex
                    ' totaleDogana is reread and rounded from the customs total text. From here on
                    ' it is the amount written on both customs header lines.
                    totaleDogana = Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtTotDogana.Text)), 2)
                    If totaleDogana > AppState.Increment Then
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(134112) & AppState.Increment,
                                          MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                        Exit Sub
                    End If

                    If Math.Round(customsVat + customsTaxable, 2) <> Math.Round(totaleDogana, 2) Then
                        Controllo_IVA = Math.Round(totaleDogana - (customsVat + customsTaxable), 2)
                        Dim messaggio As String = Resources2.StringTable.GetString2(497956) & Controllo_IVA
                        Dim frm As New MessagePopupForm
                        frm.lblTesto.Text = Resources2.StringTable.GetString2(324728) & messaggio & Resources2.StringTable.GetString2(498038)
                        frm.ShowDialog()
                        Risposta = frm.CloseCode
                        frm.Close()
                        If Risposta = Keys.Escape Then
                            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(60628), MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(324822)) = MsgBoxResult.Yes Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                Me.Visible = False
                                Me.Close()
                                Exit Sub
                            End If
                        End If
                        If Risposta <> Keys.F7 Then
                            Exit Sub
                        End If
                    End If

                    'SPEDIZIONE______________________________________________________________________________________
                    shippingVat = 0
                    ' The shipping slots get the same checks against TOTSpedizione, which then
                    ' becomes the amount of both shipping header lines.
                    shippingTaxable = 0
                    For rowIndex = 1 To 9                       'cicla sul file per controllare
                        If Math.Round(Val(New String(CSRig_SPEDIZ(rowIndex).Part2)), 2) > AppState.Increment Then
                            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(134112) & AppState.Increment,
                                       MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                            Exit Sub
                        End If
                        If Val(New String(CSRig_SPEDIZ(rowIndex).Part3)) <> 0 Then
                            rowVat = Math.Round(Val(New String(CSRig_SPEDIZ(rowIndex).Part4)), 2)
                            shippingVat = Math.Round(shippingVat + rowVat, 2)
                        End If
                        shippingTaxable = shippingTaxable + Math.Round(Val(New String(CSRig_SPEDIZ(rowIndex).Part2)), 2)
                    Next rowIndex
                    TOTSpedizione = Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtTotaleSpedizione.Text)), 2)
                    If TOTSpedizione > AppState.Increment Then
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(134112) & AppState.Increment,
                                          MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                        Exit Sub
                    End If

                    If Math.Round(shippingVat + shippingTaxable, 2) <> Math.Round(TOTSpedizione, 2) Then
                        Controllo_IVA = Math.Round(TOTSpedizione - (shippingVat + shippingTaxable), 2)
                        Dim messaggio As String = Resources2.StringTable.GetString2(497956) & Controllo_IVA
                        Dim frm As New MessagePopupForm
                        frm.lblTesto.Text = Resources2.StringTable.GetString2(324728) & messaggio & Resources2.StringTable.GetString2(498038)
                        frm.ShowDialog()
                        Risposta = frm.CloseCode
                        frm.Close()
                        If Risposta = Keys.Escape Then
                            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(60628), MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(324822)) = MsgBoxResult.Yes Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                Me.Visible = False
                                Me.Close()
                                Exit Sub
                            End If
                        End If
                        If Risposta <> Keys.F7 Then
                            Exit Sub
                        End If
                    End If

                    'end controlli IVA____________________________________________________________________________

                    savedAttachment = AttachmentName
                    ' AttachmentName is emptied only while PostEntries(False) runs and is restored
                    ' on both outcomes. PostEntries therefore always runs with an empty name,
                    ' while the rest of the method sees the original. A False result closes every
                    ' open file and stops before any record below is written.
                    AttachmentName = ""
                    If Not PostEntries(False) Then
                        AttachmentName = savedAttachment
                        Apollo.ApolloAPI.sx_CloseAll()                      'chiude tutti i file della procedura
                        Exit Sub
                    Else
                        AttachmentName = savedAttachment

                        ' notePath is the descriptive reference written with the invoice record
                        ' and passed to the document save at the end. With no attachment name but
                        ' an existing file at _attachmentPath, a new progressive number from
                        ' AppHelpers is used. Otherwise notePath is the attachment name; when that
                        ' is blank, no document is saved.
                        If Trim(AttachmentName) = "" AndAlso System.IO.File.Exists(_attachmentPath) AndAlso Trim(_attachmentPath) <> "" Then
                            notePath = AppHelpers.NextProgressiveNumber()
                        Else
                            notePath = AttachmentName
                        End If

                        ' The registration date text is stored in AppState.LastRunStamp before the
                        ' table is opened, so it is set even if the open fails.
                        AppState.LastRunStamp = Me.mskDataReg.Text         'di registrazione
                        ' If the table cannot be opened, every file is closed and the form closes,
                        ' leaving saved False.
                        If Not BatchRunner.OpenTable(Resources2.StringTable.GetString2(70), True) Then
                            Apollo.ApolloAPI.sx_CloseAll()
                            Me.Visible = False
                            Me.Close()
                        Else
                            ' ItemCodes supplies one movement type per document: entry 0 for the
                            ' invoice, 1 for customs and 2 for shipping. Each type is written on
                            ' both records of its document and is exported to the archive when
                            ' that is enabled. firstMovementCode keeps the formatted invoice type
                            ' for the note record.
                            movementType1 = AmountFormatter.NormalizeTextSafe(ItemCodes(0))
                            movementType2 = AmountFormatter.NormalizeTextSafe(ItemCodes(1))
                            movementType3 = AmountFormatter.NormalizeTextSafe(ItemCodes(2))
                            firstMovementCode = AmountFormatter.FormatNumberText(movementType1)
                            ' Appends the invoice record to the table that OpenTable left current.
                            ' Dates are packed without separators by taking characters 1–2, 4–5
                            ' and 7–10, so a text laid out as DD/MM/YYYY becomes DDMMYYYY.
                            Apollo.ApolloAPI.sx_AppendBlank()
                            docDateText = Mid(_documentDate, 1, 2) & Mid(_documentDate, 4, 2) & Mid(_documentDate, 7, 4)                'data del documento
                            regDateText = Mid(_registrationDate, 1, 2) & Mid(_registrationDate, 4, 2) & Mid(_registrationDate, 7, 4)    'data di registrazione
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(movementType1)))      'tipo causale pn
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(docDateText))     'data documento
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(regDateText))     'data registrazione
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(operationDescription))
                            ' The causal field joins string-table entry 59224 with the fourth
                            ' character of DocumentType. Padding with five spaces means a
                            ' DocumentType shorter than four characters adds a space, which Trim
                            ' then removes. Example: 'AB' adds nothing; 'ABCD' adds 'D'.
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(Trim(Resources2.StringTable.GetString2(59224) & Mid(DocumentType & Space(5), 4, 1))))      'causale
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(customsCode & Space(2)))         'inserisce il codice dogana
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(320102), 1024, ByteConverter.ToDefaultBytes(""))         'riferimento documento
                            ' The descriptive causal is left empty only for a new entry with no
                            ' attachment path. In every other case notePath is written, even when
                            ' it is blank.
                            If Trim(_attachmentPath) = "" And IsNew Then
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(""))         'causale descrittiva
                            Else
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(notePath))         'causale descrittiva
                            End If

                            'CONTO E DESCRIZIONE CONTO
                            accountCode = Mid(Me.txtCodConto.Text & Space(7), 1, 7)
                            ' Builds the 17-character header line: a seven-character account, a
                            ' nine-character amount and a one-character debit/credit flag from
                            ' ContoCode. Each part is padded with spaces and then cut by Mid, so
                            ' longer values are truncated rather than rejected, and an empty
                            ' ContoCode gives a space flag. The amount is invoice taxable plus
                            ' VAT, not the typed total; the two match unless F7 accepted a
                            ' difference.
                            totalAmount = Math.Round(invoiceVat + invoiceTaxable, 2)
                            amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(totalAmount, 9)) & Space(9), 1, 9)
                            flagText = Mid(ContoCode & Space(1), 1, 1)                             'dare/avere
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & flagText))
                            ' The header movement uses the same padded code and flag as the line.
                            ' The seven-character check above guarantees a non-blank code, so this
                            ' movement is always added.
                            movimento = New classConti
                            With movimento
                                .sCodice = accountCode
                                .sDareAvere = flagText
                                .dImporto = totalAmount      'importo del conto
                                If .sCodice.Trim <> "" Then Movimenti.Add(movimento)
                            End With

                            'le righe passate
                            For rowIndex = 1 To 9
                                ' Row n (1 to 9) is written into the field named by entry 113250
                                ' followed by n. Each row line is 32 characters: account 7, amount
                                ' 9, flag 1 from Part6, description 14 and cost-centre flag 1.
                                ' Empty rows are still written as padded lines, but their blank
                                ' account keeps them out of Movimenti. The movement amount is Val
                                ' of the normalised taxable text, not rounded like the header
                                ' amount.
                                accountCode = Mid(New String(CSRig(rowIndex).Part1) & Space(7), 1, 7)
                                amountText = Mid(Trim(AmountFormatter.FormatAmountText(New String(CSRig(rowIndex).Part2), 9)) & Space(9), 1, 9)
                                flagText = Mid(New String(CSRig(rowIndex).Part6) & Space(1), 1, 1)                             'dare/avere
                                detailText = Mid(New String(CSRig(rowIndex).Part7) & Space(14), 1, 14)            'descrizione da piano dei conti
                                costCenter = Mid(New String(CSRig(rowIndex).Part5) & Space(1), 1, 1)              'centro di costo/ricavo
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113250) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & flagText & detailText & costCenter))
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134940) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(CStr(stImp(rowIndex))))
                                movimento = New classConti
                                With movimento
                                    .sCodice = accountCode
                                    .sDareAvere = flagText
                                    .dImporto = Val(New String(CSRig(rowIndex).Part2))
                                    If .sCodice.Trim <> "" Then Movimenti.Add(movimento)
                                End With
                            Next rowIndex

                            'costo in c/ricavo--------------------------------------------------------------------------------------------------
                            accountCode = Mid(_postalCode & Space(7), 1, 7)
                            ' The VAT line posts invoiceVat to the first VAT account
                            ' (_postalCode). Its flag is the first character of _currency and its
                            ' description the operation description, in the same 32-character
                            ' layout as the row lines. _currentRowIndex is stored as a number in a
                            ' separate field of the same record.
                            amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(invoiceVat, 9)) & Space(9), 1, 9)
                            flagText = Mid(_currency & Space(1), 1, 1)                             'dare/avere
                            detailText = Mid(operationDescription & Space(14), 1, 14)
                            costCenter = Resources2.StringTable.GetString2(360)                    'centro di costo/ricavo
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & flagText & detailText & costCenter))     'inserisce il costo nel conto dal quale esce
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(490636), _currentRowIndex)
                            catMovement = AmountFormatter.FormatNumberText(movementType1) & Resources2.StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(movementType2) & Resources2.StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(movementType3) & Resources2.StringTable.GetString2(1474) & DocumentType
                            catMovement = ""
                            ' catMovement is written as the movement-category field here. The same
                            ' value is reused for the customs and shipping records, which build
                            ' none of their own.
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(catMovement))               'movimentazione cat

                            movimento = New classConti
                            With movimento
                                .sCodice = accountCode
                                .sDareAvere = flagText
                                .dImporto = invoiceVat
                                If .sCodice.Trim <> "" Then Movimenti.Add(movimento)
                            End With
                            'aliquota IVA-----------------------------------------------------------------------------------------------------------
                            modeStatus = 0
                            ' ModeRouter.ApplyMode sets modeStatus from ProgressiveNumber. Status
                            ' 3 closes every open file and ends without writing the Setting144
                            ' records or updating balances, leaving saved False.
                            ModeRouter.ApplyMode(ProgressiveNumber, modeStatus, Resources2.StringTable.GetString2(70))
                            If modeStatus = 3 Then
                                Apollo.ApolloAPI.sx_CloseAll()
                            Else
                                ' The last movement number in Setting144 decides the three new
                                ' numbers. With an empty table, RunUnorderedBatch runs, record 1
                                ' is read, and one of four counters chosen by ProgressiveNumber 17
                                ' to 20 is taken minus one. Any other ProgressiveNumber leaves
                                ' lastMovement empty, which Val reads as 0. A table with records
                                ' supplies the number field of its last record instead.
                                lastMovement = ""
                                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)          'pn
                                Apollo.ApolloAPI.sx_GoBottom()                              'vai all'ultimo record
                                If Apollo.ApolloAPI.sx_Eof() Then        'file senza record
                                    BatchRunner.RunUnorderedBatch("", True)
                                    Apollo.ApolloAPI.sx_Go(1)            'primo record
                                    'prendi il codice progressivo in base al tipo di iva
                                    Select Case ProgressiveNumber
                                        Case 17
                                            lastMovement = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString2(453582)) - 1))
                                        Case 18
                                            lastMovement = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString2(453602)) - 1))
                                        Case 19
                                            lastMovement = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString2(453622)) - 1))
                                        Case 20
                                            lastMovement = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString2(453642)) - 1))
                                    End Select

                                    Apollo.ApolloAPI.sx_Close()
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                                Else
                                    Dim lastMovementText As String
                                    lastMovementText = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135010))  'numero ultimo movimento
                                    lastMovement = AmountFormatter.NormalizeText(lastMovementText) 'progressivo in pn
                                End If
                                ' The three documents get consecutive numbers: after a last
                                ' movement of 41 they are 42, 43 and 44. Str adds a leading space
                                ' to non-negative numbers, so FormatNumber receives text such as '
                                ' 42'.
                                movementNumber1 = Str(Val(lastMovement) + 1)
                                movementNumber2 = Str(Val(lastMovement) + 2)
                                movementNumber3 = Str(Val(lastMovement) + 3)

                                IVA_DIFF = ""
                                ' IVA_DIFF is the VAT reference month. When the VAT date falls in
                                ' a later year than the registration date, twelve is added to its
                                ' month and the result is formatted with entry 498; month 01 of
                                ' the following year becomes 13 before formatting. Otherwise the
                                ' two month characters are copied as they are.
                                If Val(Mid(txtDataIVA.Text, 7, 4)) > Val(Mid(mskDataReg.Text, 7, 4)) Then
                                    IVA_DIFF = (Val(Mid(txtDataIVA.Text, 4, 2)) + 12).ToString(Resources2.StringTable.GetString2(498))      'mese del documento
                                Else
                                    IVA_DIFF = Mid(txtDataIVA.Text, 4, 2)
                                End If

                                ' Writes the invoice Setting144 record: movement number 1, the
                                ' invoice type, the invoice number from mskNumFT and the document
                                ' date. The registration-date field holds the VAT date, and the
                                ' header line is the same as before.
                                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                                Apollo.ApolloAPI.sx_AppendBlank()

                                docDateText = Mid(_documentDate, 1, 2) & Mid(_documentDate, 4, 2) & Mid(_documentDate, 7, 4)
                                regDateText = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(movementNumber1)))           'numero movimento
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(movementType1)))           'tipo causale pn
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))     'numero del documento
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(docDateText))     'data documento
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(regDateText))     'data registrazione
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(operationDescription))
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(IVA_DIFF))      'mese riferimento iva
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(DataRif))      'anno riferimento iva

                                accountCode = Mid(Me.txtCodConto.Text & Space(7), 1, 7)
                                totalAmount = Math.Round(invoiceVat + invoiceTaxable, 2)
                                amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(totalAmount, 9)) & Space(9), 1, 9)
                                flagText = Mid(ContoCode & Space(1), 1, 1)                             'dare/avere
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & flagText))

                                ' Row lines here are 44 characters: account 7, amount 9, VAT code
                                ' 3, VAT amount 9, cost-centre flag 1, debit/credit flag 1 and
                                ' description 14. A row with both a zero VAT code and a zero VAT
                                ' amount keeps its raw VAT text; any other row gets that amount
                                ' formatted to nine characters. The VAT code is also written,
                                ' padded to six, into a separate field per row.
                                For rowIndex = 1 To 9                       'gestisce le righe
                                    accountCode = Mid(New String(CSRig(rowIndex).Part1) & Space(7), 1, 7)
                                    amountText = Mid(Trim(AmountFormatter.FormatAmountText(New String(CSRig(rowIndex).Part2), 9)) & Space(9), 1, 9)
                                    flagText = Mid(Trim(New String(CSRig(rowIndex).Part3)) & Space(3), 1, 3)
                                    If Val(vParLineeIVA(rowIndex)) = 0 And Val(New String(CSRig(rowIndex).Part4)) = 0 Then
                                        detailText = Mid(Trim(New String(CSRig(rowIndex).Part4)) & Space(9), 1, 9)
                                    Else
                                        detailText = Mid(Trim(AmountFormatter.FormatAmountText(New String(CSRig(rowIndex).Part4), 9)) & Space(9), 1, 9)
                                    End If
                                    costCenter = Mid(New String(CSRig(rowIndex).Part5) & Space(1), 1, 1)              'centro di costo/ricavo
                                    extraFlag = Mid(New String(CSRig(rowIndex).Part6) & Space(1), 1, 1)                'dare/avere
                                    rowDescription = Mid(New String(CSRig(rowIndex).Part7) & Space(14), 1, 14)         'causale effettiva
                                    vatCodeText = Mid(Trim(vParLineeIVA(rowIndex)) & Space(6), 1, 6)
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113250) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & flagText & detailText & costCenter & extraFlag & rowDescription))
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(30308) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(vatCodeText))
                                Next rowIndex

                                ' The deferred-VAT checkbox selects entry 64 or entry 480 for the
                                ' same field, and this choice is repeated on each of the three
                                ' Setting144 records.
                                If Me.chkIVADifferita.Checked Then
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(64)))
                                Else
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))
                                End If
                                ' Commits the invoice Setting144 record before the customs table
                                ' is selected.
                                Apollo.ApolloAPI.sx_Commit()

                                'rigo dogana__________________________________________________________________________________________________
                                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                ' The Mid statement overwrites the first three characters of
                                ' customsDescription with those of mskDeskOp, without changing its
                                ' length. Example: 'XYZ rest' with 'ABC...' becomes 'ABC rest'. A
                                ' two-character description gets only two characters replaced.
                                If Len(customsDescription) > 0 Then Mid(customsDescription, 1, 3) = Mid(Me.mskDeskOp.Text, 1, 3)
                                ' The customs record goes to the LastIndexThird table with the
                                ' customs movement type. The field that carried customsCode on the
                                ' invoice record gets entry 360 here instead.
                                Apollo.ApolloAPI.sx_AppendBlank()          'aggiunge il record
                                docDateText = Mid(_documentDate, 1, 2) & Mid(_documentDate, 4, 2) & Mid(_documentDate, 7, 4)
                                regDateText = Mid(_registrationDate, 1, 2) & Mid(_registrationDate, 4, 2) & Mid(_registrationDate, 7, 4)
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(movementType2)))           'tipo causale pn
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(docDateText))     'data documento
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(regDateText))     'data registrazione
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(customsDescription))         'desk ft fornitore dogana
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(Trim(Resources2.StringTable.GetString2(59224) & Mid(DocumentType & Space(5), 4, 1))))      'causale
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))

                                'DOGANA
                                accountCode = Mid(txtCodDogana.Text & Space(7), 1, 7)
                                ' The customs header line uses the customs account and
                                ' totaleDogana, which is the typed total rather than taxable plus
                                ' VAT. The two agree unless F7 accepted a difference.
                                amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(totaleDogana, 9)) & Space(9), 1, 9)
                                flagText = Mid(ContoCode & Space(1), 1, 1)                             'dare/avere
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & flagText))
                                movimento = New classConti
                                With movimento
                                    .sCodice = accountCode
                                    .sDareAvere = flagText
                                    .dImporto = totaleDogana
                                    If .sCodice.Trim <> "" Then Movimenti.Add(movimento)
                                End With

                                'le righe passate
                                For rowIndex = 1 To 9
                                    ' Customs row lines use the same 32-character layout as the
                                    ' invoice rows. The per-row field gets the Part7 description
                                    ' instead of stImp.
                                    accountCode = Mid(New String(CSRig_DOGANA(rowIndex).Part1) & Space(7), 1, 7)
                                    amountText = Mid(Trim(AmountFormatter.FormatAmountText(New String(CSRig_DOGANA(rowIndex).Part2), 9)) & Space(9), 1, 9)
                                    flagText = Mid(New String(CSRig_DOGANA(rowIndex).Part6) & Space(1), 1, 1)                             'dare/avere
                                    detailText = Mid(New String(CSRig_DOGANA(rowIndex).Part7) & Space(14), 1, 14)
                                    costCenter = Mid(New String(CSRig_DOGANA(rowIndex).Part5) & Space(1), 1, 1)              'centro di costo/ricavo
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113250) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & flagText & detailText & costCenter))
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134940) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(New String(CSRig_DOGANA(rowIndex).Part7)))

                                    movimento = New classConti
                                    With movimento
                                        .sCodice = accountCode
                                        .sDareAvere = flagText
                                        .dImporto = Val(New String(CSRig_DOGANA(rowIndex).Part2))
                                        If .sCodice.Trim <> "" Then Movimenti.Add(movimento)
                                    End With
                                Next rowIndex

                                'DOGANA
                                accountCode = Mid(_country & Space(7), 1, 7)
                                ' The customs VAT line uses the second VAT account (_country) and
                                ' customsVat. Unlike the invoice VAT line, its flag is the whole
                                ' _bankName value with no padding or cutting, so the length of the
                                ' line follows the length of _bankName.
                                amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(customsVat, 9)) & Space(9), 1, 9)
                                flagText = _bankName                             'dare/avere
                                detailText = Mid(operationDescription & Space(14), 1, 14)            'descrizione fissa
                                costCenter = Resources2.StringTable.GetString2(360)                 'centro di costo/ricavo
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & flagText & detailText & costCenter))     'inserisce il costo nel conto dal quale esce
                                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(490636), _currentRowIndex)
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(catMovement))             'movimentazione cat

                                movimento = New classConti
                                With movimento
                                    .sCodice = accountCode
                                    .sDareAvere = flagText
                                    .dImporto = customsVat
                                    If .sCodice.Trim <> "" Then Movimenti.Add(movimento)
                                End With

                                ' Customs Setting144 record: movement number 2, the customs type,
                                ' the txtNumBolla number, the shipping document date from _website
                                ' and the VAT date. Its header line carries the typed customs
                                ' total.
                                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                                Apollo.ApolloAPI.sx_AppendBlank()

                                docDateText = Mid(_website, 1, 2) & Mid(_website, 4, 2) & Mid(_website, 7, 4)
                                regDateText = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(movementNumber2)))           'numero movimento
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(movementType2)))           'tipo causale pn
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(txtNumBolla.Text))  'numero del documento
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(docDateText))      'data documento
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(regDateText))      'data registrazione
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(customsDescription))       'desk ft fornitore dogana
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(IVA_DIFF))      'mese riferimento iva
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(DataRif))      'anno riferimento iva

                                accountCode = Mid(txtCodDogana.Text & Space(7), 1, 7)
                                amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(totaleDogana, 9)) & Space(9), 1, 9)
                                flagText = Mid(ContoCode & Space(1), 1, 1)                             'dare/avere
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & flagText))

                                ' Customs row lines in the 44-character layout, keeping a raw VAT
                                ' amount under the same rule as the invoice rows.
                                For rowIndex = 1 To 9                       'gestione riga
                                    accountCode = Mid(New String(CSRig_DOGANA(rowIndex).Part1) & Space(7), 1, 7)
                                    amountText = Mid(Trim(AmountFormatter.FormatAmountText(New String(CSRig_DOGANA(rowIndex).Part2), 9)) & Space(9), 1, 9)
                                    flagText = Mid(Trim(New String(CSRig_DOGANA(rowIndex).Part3)) & Space(3), 1, 3)
                                    If Val(vParLineeIVA_DOGANA(rowIndex)) = 0 And Val(New String(CSRig_DOGANA(rowIndex).Part4)) = 0 Then
                                        detailText = Mid(Trim(New String(CSRig_DOGANA(rowIndex).Part4)) & Space(9), 1, 9)
                                    Else
                                        detailText = Mid(Trim(AmountFormatter.FormatAmountText(New String(CSRig_DOGANA(rowIndex).Part4), 9)) & Space(9), 1, 9)
                                    End If
                                    costCenter = Mid(New String(CSRig_DOGANA(rowIndex).Part5) & Space(1), 1, 1)              'centro di costo/ricavo doganale
                                    extraFlag = Mid(New String(CSRig_DOGANA(rowIndex).Part6) & Space(1), 1, 1)                'dare/avere doganale
                                    rowDescription = Mid(New String(CSRig_DOGANA(rowIndex).Part7) & Space(14), 1, 14)
                                    vatCodeText = Mid(Trim(vParLineeIVA_DOGANA(rowIndex)) & Space(6), 1, 6)
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113250) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & flagText & detailText & costCenter & extraFlag & rowDescription))
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(30308) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(vatCodeText))
                                Next rowIndex

                                If Me.chkIVADifferita.Checked Then
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(64)))
                                Else
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))
                                End If

                                'inserimento SPEDIZIONE
                                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                ' The shipping record goes to LastIndexThird with the third
                                ' movement type. Its description comes from
                                ' txtDescrizioneSpedizione, with the shipping document date and
                                ' the registration date.
                                shippingDescription = txtDescrizioneSpedizione.Text
                                Apollo.ApolloAPI.sx_AppendBlank()          'aggiunge il record
                                docDateText = Mid(_website, 1, 2) & Mid(_website, 4, 2) & Mid(_website, 7, 4)
                                regDateText = Mid(_registrationDate, 1, 2) & Mid(_registrationDate, 4, 2) & Mid(_registrationDate, 7, 4)
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(movementType3)))           'tipo causale pn
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(docDateText))     'data documento
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(regDateText))     'data registrazione
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(shippingDescription))
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(Trim(Resources2.StringTable.GetString2(59224) & Mid(DocumentType & Space(5), 4, 1))))      'causale
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))

                                'spedizioniere
                                accountCode = Mid(txtCodSpedizioniere.Text & Space(7), 1, 7)
                                ' The shipper header line carries TOTSpedizione, the typed
                                ' shipping total.
                                amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(TOTSpedizione, 9)) & Space(9), 1, 9)
                                flagText = Mid(ContoCode & Space(1), 1, 1)                             'dare/avere
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & flagText))
                                movimento = New classConti
                                With movimento
                                    .sCodice = accountCode
                                    .sDareAvere = flagText
                                    .dImporto = TOTSpedizione
                                    If .sCodice.Trim <> "" Then Movimenti.Add(movimento)
                                End With
                                'le righe passate
                                For rowIndex = 1 To 9
                                    ' Shipping rows follow the customs pattern, with Part7 written
                                    ' into the per-row field.
                                    accountCode = Mid(New String(CSRig_SPEDIZ(rowIndex).Part1) & Space(7), 1, 7)
                                    amountText = Mid(Trim(AmountFormatter.FormatAmountText(New String(CSRig_SPEDIZ(rowIndex).Part2), 9)) & Space(9), 1, 9)
                                    flagText = Mid(New String(CSRig_SPEDIZ(rowIndex).Part6) & Space(1), 1, 1)                             'dare/avere
                                    detailText = Mid(New String(CSRig_SPEDIZ(rowIndex).Part7) & Space(14), 1, 14)
                                    costCenter = Mid(New String(CSRig_SPEDIZ(rowIndex).Part5) & Space(1), 1, 1)              'centro di costo/ricavo
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113250) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & flagText & detailText & costCenter))
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134940) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(New String(CSRig_SPEDIZ(rowIndex).Part7)))
                                    movimento = New classConti
                                    With movimento
                                        .sCodice = accountCode
                                        .sDareAvere = flagText
                                        .dImporto = Val(New String(CSRig_SPEDIZ(rowIndex).Part2))
                                        If .sCodice.Trim <> "" Then Movimenti.Add(movimento)
                                    End With
                                Next rowIndex
                                'spedizione
                                accountCode = Mid(_taxCode & Space(7), 1, 7)
                                ' The shipping VAT line uses the third VAT account (_taxCode) and
                                ' shippingVat. Its flag is the whole _docTypeFlagC value, so, as
                                ' with the customs VAT line, its length depends on that value.
                                amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(shippingVat, 9)) & Space(9), 1, 9)
                                flagText = _docTypeFlagC                                            'dare/avere
                                detailText = Mid(operationDescription & Space(14), 1, 14)            'descrizione fissa
                                costCenter = Resources2.StringTable.GetString2(360)                 'centro di costo/ricavo
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & flagText & detailText & costCenter))     'inserisce il costo nel conto dal quale esce
                                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(490636), _currentRowIndex)
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(catMovement))             'movimentazione cat

                                movimento = New classConti
                                With movimento
                                    .sCodice = accountCode
                                    .sDareAvere = flagText
                                    .dImporto = shippingVat
                                    If .sCodice.Trim <> "" Then Movimenti.Add(movimento)
                                End With

                                'inserimento riga fornitore spedizione
                                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)       'seleziona il file pn
                                ' Shipping Setting144 record: movement number 3, the txtNumDocSped
                                ' number, the shipping document date and the VAT date. The header
                                ' and row lines repeat the shipping data in the 44-character
                                ' layout.
                                Apollo.ApolloAPI.sx_AppendBlank()          'aggiunge il record
                                docDateText = Mid(_website, 1, 2) & Mid(_website, 4, 2) & Mid(_website, 7, 4)
                                regDateText = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(movementNumber3)))           'numero movimento
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(movementType3)))           'tipo causale pn
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(txtNumDocSped.Text))  'numero del documento
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(docDateText))      'data documento
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(regDateText))      'data registrazione
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(shippingDescription))
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(IVA_DIFF))      'mese riferimento iva
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(DataRif))      'anno riferimento iva
                                accountCode = Mid(txtCodSpedizioniere.Text & Space(7), 1, 7)
                                amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(TOTSpedizione, 9)) & Space(9), 1, 9)
                                flagText = Mid(ContoCode & Space(1), 1, 1)                             'dare/avere
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & flagText))
                                For rowIndex = 1 To 9
                                    accountCode = Mid(New String(CSRig_SPEDIZ(rowIndex).Part1) & Space(7), 1, 7)
                                    amountText = Mid(Trim(AmountFormatter.FormatAmountText(New String(CSRig_SPEDIZ(rowIndex).Part2), 9)) & Space(9), 1, 9)
                                    flagText = Mid(Trim(New String(CSRig_SPEDIZ(rowIndex).Part3)) & Space(3), 1, 3)
                                    If Val(vParLineeIVA_SPEDIZ(rowIndex)) = 0 And Val(New String(CSRig_SPEDIZ(rowIndex).Part4)) = 0 Then
                                        detailText = Mid(Trim(New String(CSRig_SPEDIZ(rowIndex).Part4)) & Space(9), 1, 9)
                                    Else
                                        detailText = Mid(Trim(AmountFormatter.FormatAmountText(New String(CSRig_SPEDIZ(rowIndex).Part4), 9)) & Space(9), 1, 9)
                                    End If
                                    costCenter = Mid(New String(CSRig_SPEDIZ(rowIndex).Part5) & Space(1), 1, 1)              'centro di costo/ricavo
                                    extraFlag = Mid(New String(CSRig_SPEDIZ(rowIndex).Part6) & Space(1), 1, 1)                'dare/avere
                                    rowDescription = Mid(New String(CSRig_SPEDIZ(rowIndex).Part7) & Space(14), 1, 14)         'causale effettiva
                                    vatCodeText = Mid(Trim(vParLineeIVA_SPEDIZ(rowIndex)) & Space(6), 1, 6)
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113250) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & flagText & detailText & costCenter & extraFlag & rowDescription))
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(30308) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(vatCodeText))
                                Next rowIndex
                                If Me.chkIVADifferita.Checked Then
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(64)))
                                Else
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))
                                End If
                                ' Commits the shipping Setting144 record; the Setting144 table is
                                ' then selected and closed.
                                Apollo.ApolloAPI.sx_Commit()
                                'FINE SPEDIZIONE
                                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                                Apollo.ApolloAPI.sx_Close()
                                ' Balances are updated only at this point, from every movement
                                ' collected across the three documents, in the order they were
                                ' posted.
                                LedgerDatabase.UpdateAccountBalances(Movimenti, False)
                                ' When chkRatei is checked, only the invoice movement type and the
                                ' invoice row array are passed on; the customs and shipping rows
                                ' are not.
                                If chkRatei.Checked Then
                                    Call SaveInvoiceRecords(AmountFormatter.FormatNumberText(movementType1), CSRig)
                                End If

                                ' AppHelpers.SaveDocument receives _attachmentPath and notePath,
                                ' and it is called only when notePath is non-blank.
                                If Trim(notePath) <> "" Then
                                    AppHelpers.SaveDocument(_attachmentPath, notePath)
                                End If
                                ' Four note slots are prepared, but only the first gets a
                                ' description and an amount. The loop below skips slots with an
                                ' empty description, so it writes at most one record.
                                Dim noteDescriptions(3) As String
                                Dim noteAmounts(3) As Decimal
                                If customsCode = Resources2.StringTable.GetString2(396) Then
                                    Dim addressPart As String = ""
                                    ' The combined address is appended, after prefix entry 498102,
                                    ' only when its trimmed form is longer than five characters.
                                    If Trim(CombinedAddress) <> "" And Len(Trim(CombinedAddress)) > 5 Then
                                        addressPart = Resources2.StringTable.GetString2(498102) & CombinedAddress
                                    End If
                                    noteDescriptions(0) = Me.mskDeskOp.Text & Resources2.StringTable.GetString2(480) & addressPart
                                    noteDescriptions(1) = ""
                                    noteDescriptions(2) = ""
                                    noteDescriptions(3) = ""
                                    ' The note amount is the typed invoice total, read through the
                                    ' normaliser but not rounded.
                                    noteAmounts(0) = Val(AmountFormatter.NormalizeDecimalText(Me.txtTotFattura.Text))
                                    noteAmounts(1) = 0
                                    noteAmounts(2) = 0
                                    noteAmounts(3) = 0

                                    Dim noteRegDate As String = mskDataReg.Text
                                    ' The note causal defaults to entry 28506. It is replaced by
                                    ' the paired entry when the trimmed document type equals one
                                    ' of three document-type entries.
                                    Dim noteCausal As String = Resources2.StringTable.GetString2(28506)
                                    If Trim(txtTypeDoc.Text) = Resources2.StringTable.GetString2(495536) Then noteCausal = Resources2.StringTable.GetString2(498116)
                                    If Trim(txtTypeDoc.Text) = Resources2.StringTable.GetString2(495548) Then noteCausal = Resources2.StringTable.GetString2(498124)
                                    If Trim(txtTypeDoc.Text) = Resources2.StringTable.GetString2(495560) Then noteCausal = Resources2.StringTable.GetString2(498132)
                                    Dim noteNumber As Integer = 1
                                    ' Note numbering continues from the last record: its number
                                    ' field plus one, or 1 when the table is empty, then
                                    ' incremented for each note written. Example: a last number of
                                    ' '0007' gives 8, formatted with entry 486 before it is
                                    ' stored. If the note table cannot be opened, no note is
                                    ' written and the method goes on to close the files.
                                    If BatchRunner.OpenReportExtraColumnMTable(Resources2.StringTable.GetString2(70), True) Then
                                        Apollo.ApolloAPI.sx_GoBottom()
                                        If Not Apollo.ApolloAPI.sx_Eof() Then
                                            Dim lastNoteNumber As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(258990))
                                            noteNumber = Val(lastNoteNumber) + 1
                                        End If

                                        For noteIndex As Integer = 0 To UBound(noteDescriptions)
                                            If noteDescriptions(noteIndex) <> "" Then
                                                Dim noteAmount As Decimal = noteAmounts(noteIndex)
                                                ' The three splitting fields are written as zero, so
                                                ' only the total amount carries a value on these
                                                ' notes.
                                                Dim splitTaxable As Decimal = 0
                                                Dim taxPart As Decimal = 0
                                                Dim secondTaxable As Decimal = 0
                                                Apollo.ApolloAPI.sx_AppendBlank()
                                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(258972), 1024, ByteConverter.ToDefaultBytes(noteRegDate))        'data registrazione
                                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(258990), 1024, ByteConverter.ToDefaultBytes(noteNumber.ToString(Resources2.StringTable.GetString2(486))))               'numero registrazione
                                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29664), 1024, ByteConverter.ToDefaultBytes(noteCausal))       'causale documento
                                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(79066), 1024, ByteConverter.ToDefaultBytes(noteDescriptions(noteIndex)))
                                                ' The formatted invoice movement type captured
                                                ' before posting is stored with the note.
                                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(489936), 1024, ByteConverter.ToDefaultBytes(firstMovementCode))
                                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(240000), 1024, ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(259258)))       'causale descrittiva

                                                'inserisce gli importi
                                                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(259002), noteAmount)        'importo
                                                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(259020), splitTaxable)       'parte di imponibile se lo splitting
                                                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(259030), taxPart)         'parte imposta
                                                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(259046), secondTaxable)          'imponibile 2 parte

                                                noteNumber = noteNumber + 1
                                            End If
                                        Next noteIndex
                                        ' The handle in BatchRunner.SecondCursor4 is selected and
                                        ' closed, then every remaining file is closed.
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.SecondCursor4)
                                        Apollo.ApolloAPI.sx_Close()
                                    End If
                                End If
                                Apollo.ApolloAPI.sx_CloseAll()
                                'Prima Nota
                                IsClosing = True

                                ' When AppState.IsReadOnly is set, three entries are exported
                                ' under a stamped name built from AppState.ArchiveKey. There is
                                ' one entry per movement type, each with detail entry 88 and the
                                ' archive document type.
                                If AppState.IsReadOnly Then
                                    Dim archiveName As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                                    Dim records As New List(Of FileHelper.RecordEntry)
                                    Dim record As New FileHelper.RecordEntry
                                    record.Title = movementType1
                                    record.Detail = Resources2.StringTable.GetString2(88)
                                    record.Note = AppState.ArchiveDocumentType
                                    records.Add(record)
                                    record = New FileHelper.RecordEntry
                                    record.Title = movementType2
                                    record.Detail = Resources2.StringTable.GetString2(88)
                                    record.Note = AppState.ArchiveDocumentType
                                    records.Add(record)
                                    record = New FileHelper.RecordEntry
                                    record.Title = movementType3
                                    record.Detail = Resources2.StringTable.GetString2(88)
                                    record.Note = AppState.ArchiveDocumentType
                                    records.Add(record)
                                    FileHelper.ExportRecords(CStr(archiveName), records)
                                End If
                                ' Reached only when every step above has run; this is the only
                                ' place where saved becomes True.
                                saved = True
                            End If
                        End If
                    End If
                End If
            End If

        End Sub
    End Class
End Namespace
