' Recalculates an invoice entry grid (FlexFA): it checks each row's VAT code, adds generated rows
' for percentage codes, and copies flagged rows into FlexFV, with taxable, VAT and document totals
' shown in txtTotMaskFV and FlexGC. ProcessGridRows does this work only when the form is neither
' locked nor busy. It also opens the tertiary report table around the work and changes the grids
' only when the form is visible and FlexFA has focus. In forced mode a code is checked through a
' hidden VatRateForm. A percentage code also fills a row marked "++" through AccountLookupForm and
' ApplyAliquotaToRow. Unless an early exit returns first, every call ends by summing columns 2 and
' 4 of all FlexFA rows into the button caption and calling UpdateRateiGrid.
Imports AccountLookup
Imports AmountTools
Imports App.VatDetails
Imports CodeUtils
Imports Data
Imports Dialogs
Imports Formatting
Imports QuickMastro
Imports SessionState

Namespace Invoicing5
    Partial Friend Class InvoiceEntryForm
        Inherits Form

        ''' <summary>
        ''' forceAll turns on code checking for each row, and with targetColumn 2 or 3 it first
        ''' wipes the generated rows. The function returns True when it reaches its end; every Exit
        ''' Function leaves the function's own return value unset, so those exits return False.
        ''' </summary>
        Public Function ProcessGridRows(Optional forceAll As Boolean = False, Optional targetColumn As Integer = -1) As Boolean
            Dim result As Boolean = False
            Dim rowVat As Decimal
            Dim rowTaxable As Decimal
            Dim grandTotal As Decimal
            Dim clearRow As Integer
            Dim clearCol As Integer
            Dim row As Integer
            Dim outRow As Integer
            Dim currentRow, currentCol As Integer
            Dim taxableTotal As Decimal
            Dim vatTotal As Decimal
            Dim lineTaxable As Decimal
            Dim lineVat As Decimal
            Dim documentTotal As Decimal
            ' The entry state is kept so that the final reset clears IsBusy only if the caller had
            ' not already set it. The early exits inside the loop clear IsBusy and IsLocked
            ' whatever their entry value was.
            Dim wasBusy As Boolean = IsBusy
            ' When the form is locked or busy, all grid work is skipped, but the grand total,
            ' UpdateRateiGrid and the caption further down still run.
            If Not IsLocked And Not IsBusy Then
                taxableTotal = 0
                vatTotal = 0
                ' Each exit inside this block selects ReportTertiaryTableArea and closes before leaving,
                ' matching the close at the end.
                If BatchRunner.OpenReportTertiaryTable("", True) Then
                    ' outRow is the next FlexFV row to write, so copied rows are packed at the top
                    ' with no gaps, whatever their FlexFA positions are.
                    outRow = 0
                    If Me.Visible = True Then
                        If Me.ActiveControl.Name = FlexFA.Name Then
                            IsBusy = True  'disattivo il contblur
                            currentRow = FlexFA.CurrentCell.RowIndex
                            currentCol = FlexFA.CurrentCell.ColumnIndex
                            ' Rows marked "++" in column 3 are the ones this method generates for
                            ' percentage codes. Blanking every cell of those rows here means the
                            ' forced pass below rebuilds them rather than finding the old ones.
                            If forceAll = True And (targetColumn = 3 Or targetColumn = 2) Then
                                With FlexFA
                                    For clearRow = 0 To .RowCount - 1
                                        If Trim(.TextMatrix(clearRow, 3)) = "++" Then
                                            For clearCol = 0 To .ColumnCount - 1
                                                .TextMatrix(clearRow, clearCol) = StringTable.GetString2(480)
                                            Next clearCol
                                        End If
                                    Next clearRow
                                End With
                            End If

                            For row = 0 To FlexFA.RowCount - 1
                                ' A row with a blank column 0 is skipped entirely: it is not
                                ' checked, not copied to FlexFV, and its FlexFV cells are not
                                ' cleared.
                                If Trim(FlexFA.TextMatrix(row, 0)) <> "" Then
                                    If forceAll = True Then 'per forzare tutto dapprima controllo la conformità del codice
                                        Dim codeColumn As Integer = 3
                                        Dim oggcampo As UC_FLEXGRID.UC_DataGridView
                                        Dim strCodice As String
                                        Dim strDescTmp As String
                                        'Apre e controlla il codice conto immesso
                                        oggcampo = FlexFA
                                        ' The code is trimmed and upper-cased. Each Mid below pads
                                        ' with spaces so that short codes can still be cut without
                                        ' an error.
                                        strCodice = Trim(UCase(oggcampo.TextMatrix(row, codeColumn)))
                                        strDescTmp = ""
                                        ' A code counts as a percentage when its first character
                                        ' equals GetString2(342) and Val of the next two
                                        ' characters is above zero. For example, that prefix
                                        ' followed by "04" gives 4 and takes this branch. The same
                                        ' prefix followed by "00", or alone (Val of two spaces is
                                        ' 0), goes to the Else branch.
                                        If Mid(strCodice & Space(1), 1, 1) = StringTable.GetString2(342) And Val(Mid(strCodice & Space(2), 2, 2)) > 0 Then
                                            'Controllo il codice di aiuto in tabella
                                            Dim strCodiceAiuto As String
                                            ' Up to five characters after the prefix are looked
                                            ' up, with any "/" replaced by the GetString2(480)
                                            ' value.
                                            strCodiceAiuto = Mid(strCodice & Space(6), 2, 5)
                                            strCodiceAiuto = Replace(strCodiceAiuto, "/", StringTable.GetString2(480))
                                            ' The form stays hidden. PopulateForm alone decides
                                            ' the result, and an empty SelectedDescription
                                            ' afterwards means the code was not found. The form is
                                            ' disposed before the result is used, so only the
                                            ' captured Boolean survives.
                                            Dim FormTrovaCodice As New VatRateForm
                                            FormTrovaCodice.Visible = False
                                            FormTrovaCodice.IsClosing = False
                                            FormTrovaCodice.SelectedCode = Trim(strCodiceAiuto)
                                            FormTrovaCodice.SelectedDescription = ""
                                            FormTrovaCodice.CurrentFilter = Trim(CurrentUser)
                                            FormTrovaCodice.PopulateForm()
                                            Dim codeNotFound As Boolean = (FormTrovaCodice.SelectedDescription = "")
                                            FormTrovaCodice.Dispose()
                                            If codeNotFound Then
                                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                Apollo.ApolloAPI.sx_Close()
                                                MsgBox("Codice " & strCodiceAiuto & " non presente in tabella !", MsgBoxStyle.Information, StringTable.GetString2(1720))
                                                ' Column 3 is blanked and NextCurrentCol is set to
                                                ' 3, so the user goes back to the code cell. The
                                                ' refusals below end the same way.
                                                FlexFA.TextMatrix(row, 3) = StringTable.GetString2(480)
                                                FlexFA.NextCurrentCol = 3
                                                IsBusy = False
                                                IsLocked = False
                                                Exit Function
                                            End If
                                            ' Rows 8 and beyond are taken by generated percentage
                                            ' rows, so a percentage code there is refused and its
                                            ' column 3 is cleared.
                                            If (row > 7) Then
                                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                Apollo.ApolloAPI.sx_Close()
                                                Dim MessageForm As New MessageDialog
                                                MessageForm.lblTesto.Text = "Prima di Conferma : righe non più permesse"
                                                MessageForm.ShowDialog()
                                                FlexFA.TextMatrix(row, 3) = StringTable.GetString2(480)
                                                FlexFA.NextCurrentCol = 3
                                                IsBusy = False
                                                IsLocked = False
                                                Exit Function
                                            End If
                                            ' In secure mode, a user whose name starts with "20X"
                                            ' may not use a percentage code at all.
                                            If AppState.IsSecureMode And Mid(CurrentUser & Space(3), 1, 3) = "20X" Then
                                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                Apollo.ApolloAPI.sx_Close()
                                                Dim MessageForm As New MessageDialog
                                                MessageForm.lblTesto.Text = "Prima di Conferma : Percentuale non ammessa su acconto"
                                                MessageForm.ShowDialog()
                                                FlexFA.TextMatrix(row, 3) = StringTable.GetString2(480)
                                                FlexFA.NextCurrentCol = 3
                                                IsBusy = False
                                                IsLocked = False
                                                Exit Function
                                            End If
                                            ' Either flag being set refuses the percentage code,
                                            ' with the same table close and cell reset as the
                                            ' other refusals.
                                            If AppState.IsReportLocked Or AppState.IsConnected Then
                                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                Apollo.ApolloAPI.sx_Close()
                                                Dim MessageForm As New MessageDialog
                                                MessageForm.lblTesto.Text = "Tentativo di erosione imponibile Amazon>> Licenza SUSPEND"
                                                MessageForm.ShowDialog()
                                                FlexFA.TextMatrix(row, 3) = StringTable.GetString2(480)
                                                FlexFA.NextCurrentCol = 3
                                                IsBusy = False
                                                IsLocked = False
                                                Exit Function
                                            End If
                                            Dim ordinamento As Integer = 0
                                            ' A non-blank row 8 means generated rows already
                                            ' exist. The code then counts the percentage codes
                                            ' from this row up to row 0, inclusive, and the target
                                            ' is 9 minus that count. For example, a count of 1
                                            ' targets row 8, a count of 2 targets row 7 and a
                                            ' count of 3 targets row 6. A count of 5 gives 4,
                                            ' which is below 5, so the message is shown and row 8
                                            ' is used.
                                            If Len(Trim(FlexFA.TextMatrix(8, 0))) > 0 Then 'ci sono percentuali quindi trovo la prima libera
                                                Dim qtxiva As Integer = 0
                                                For scanRow As Integer = row To 0 Step -1
                                                    Dim stcx As String
                                                    stcx = Trim(UCase(FlexFA.TextMatrix(scanRow, 3)))
                                                    If Mid(stcx & Space(1), 1, 1) = StringTable.GetString2(342) And Val(Mid(stcx & Space(2), 2, 2)) > 0 Then
                                                        qtxiva = qtxiva + 1
                                                    End If
                                                Next

                                                ordinamento = 9 - qtxiva
                                                If ordinamento < 5 Then
                                                    MsgBox("Numero Percentuali massime superata", MsgBoxStyle.Information, StringTable.GetString2(1720))
                                                    ordinamento = 8
                                                Else
                                                    ' The row's own column 0 becomes the starting
                                                    ' account for the lookup only in this counted path
                                                    ' when the limit holds. Otherwise strDescTmp stays
                                                    ' empty.
                                                    strDescTmp = Trim(FlexFA.TextMatrix(row, 0))
                                                End If
                                            Else
                                                ' For the first percentage row, row 8 is always the
                                                ' target, and it gets the source row's column 1
                                                ' text.
                                                ordinamento = 8
                                                FlexFA.TextMatrix(ordinamento, 1) = FlexFA.TextMatrix(row, 1)
                                            End If

                                            ' The source row and the target row get the same
                                            ' column 4 text and an "S" in column 7. The "++" in
                                            ' the target's column 3 is what a later forced call
                                            ' with targetColumn 2 or 3 looks for when it wipes
                                            ' generated rows.
                                            FlexFA.TextMatrix(row, 4) = "20X/00!"
                                            FlexFA.TextMatrix(ordinamento, 4) = "20X/00!"
                                            FlexFA.TextMatrix(ordinamento, 3) = "++"
                                            ' This column 2 text is replaced a few steps below by
                                            ' the computed amount.
                                            FlexFA.TextMatrix(ordinamento, 2) = "25.84"
                                            FlexFA.TextMatrix(row, 7) = "S"
                                            FlexFA.TextMatrix(ordinamento, 7) = "S"
                                            ' imp starts at zero and is recomputed only when
                                            ' column 3 still starts with the percentage prefix.
                                            ' For example, digits "04" and an amount of 1250.00
                                            ' give 4 / 100 * 1250 = 50.000 at three decimals.
                                            ' AppHelpers.RoundAmount is then applied, and the
                                            ' result is written with two decimals into the target
                                            ' row.
                                            Dim imp As Decimal = Math.Round(0D, 2)
                                            Dim pinnnn As Decimal = Val(AmountFormatter.NormalizeDecimalText(oggcampo.TextMatrix(row, 2)))
                                            If UCase(Mid(oggcampo.TextMatrix(row, 3), 1, 1)) = StringTable.GetString2(342) Then
                                                Dim ciak As Decimal
                                                ciak = Val(Mid(oggcampo.TextMatrix(row, 3), 2, 2))
                                                pinnnn = Val(AmountFormatter.NormalizeDecimalText(oggcampo.TextMatrix(row, 2)))
                                                Dim ciak1 As Decimal = Math.Round(ciak / 100 * pinnnn, 3)
                                                imp = AppHelpers.RoundAmount(ciak1)
                                            End If
                                            FlexFA.TextMatrix(ordinamento, 2) = AmountFormatter.FormatDecimal(imp, 2)

                                            ' The lookup's starting code is chosen in this order:
                                            ' strDescTmp; ConfigValue3 when ConfigValue4 is "01";
                                            ' and row 0's column 0 if the choice so far is blank.
                                            ' ogg is declared As Object, so its .Trim call is
                                            ' resolved at run time.
                                            Dim ogg As Object
                                            ogg = strDescTmp
                                            If ConfigValue4 = "01" Then
                                                ogg = ConfigValue3
                                            End If
                                            If ogg.Trim = "" Then
                                                ogg = Trim(FlexFA.TextMatrix(0, 0))
                                            End If
                                            Dim NewForm As New AccountLookupForm
                                            ' These AppState fields are the inputs
                                            ' AccountLookupForm reads. They must be set before
                                            ' LookupItemCode runs, and CurrentCode and
                                            ' CurrentDescription carry the chosen account back
                                            ' out.
                                            AppState.CurrentCode = ogg
                                            AppState.CurrentDescription = ""
                                            AppState.Start = True
                                            AppState.formapagamento = "J"
                                            AppState.vatcode1 = "01"
                                            AppState.descriptionVatCode = "Territorio dello Stato"
                                            AppState.DefaultSide = "D"
                                            AppState.DefaultRate = "20"
                                            AppState.DefaultRateCode = "20X"
                                            AppState.DefaultRegister = "E"
                                            AppState.DefaultFlag = "S"
                                            ' The table opened by OpenReportTertiaryTable is closed
                                            ' before the lookup dialog and reopened after it. If
                                            ' reopening fails the function returns False, leaving
                                            ' the generated row without an account.
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()
                                            NewForm.ActionCode = ""

                                            ' The dialog opens modally only when
                                            ' LookupItemCode("S") returns empty and no description
                                            ' has been set. CurrentCode is reset to the starting
                                            ' code just before the dialog, so the user begins from
                                            ' it.
                                            If NewForm.LookupItemCode("S") = "" Then
                                                If AppState.CurrentDescription = "" Then
                                                    AppState.CurrentCode = ogg
                                                    NewForm.ShowDialog(Me)
                                                End If
                                            End If
                                            NewForm.Close()
                                            NewForm.Dispose()
                                            If BatchRunner.OpenReportTertiaryTable("", True) = False Then
                                                IsBusy = False
                                                Exit Function
                                            End If
                                            ' Whatever account AppState holds after the lookup is
                                            ' written into the target row's columns 0 and 1. The
                                            ' source row index and the target row index then go to
                                            ' ApplyAliquotaToRow as Short values.
                                            strDescTmp = AppState.CurrentCode
                                            oggcampo.TextMatrix(ordinamento, 0) = AppState.CurrentCode
                                            oggcampo.TextMatrix(ordinamento, 1) = AppState.CurrentDescription
                                            oggcampo.TextMatrix(ordinamento, 7) = "S"
                                            ApplyAliquotaToRow(CShort(row), CShort(ordinamento))
                                        Else
                                            'Apre e controlla il codice conto immesso
                                            If Mid(strCodice & Space(2), 1, 2) <> "++" Then
                                                Dim STCX1 As String
                                                STCX1 = oggcampo.TextMatrix(row, 5)
                                                ' When the first four characters of column 5 equal
                                                ' the GetString2(480) value, the cell is reset to
                                                ' exactly that value, dropping anything after it.
                                                If Mid(STCX1, 1, 4) = StringTable.GetString2(480) Then
                                                    oggcampo.TextMatrix(row, 5) = StringTable.GetString2(480)
                                                End If
                                                strCodice = Replace(strCodice, "/", StringTable.GetString2(480))
                                                ' Unlike the percentage branch, an unknown code here
                                                ' opens VatRateForm as a dialog so the user can pick
                                                ' one. SelectedCode and SelectedDescription are read
                                                ' before the form is closed and disposed.
                                                Dim FormTrovaCodice As New VatRateForm
                                                FormTrovaCodice.Visible = False
                                                FormTrovaCodice.IsClosing = False
                                                FormTrovaCodice.SelectedCode = Trim(strCodice)
                                                FormTrovaCodice.SelectedDescription = ""
                                                FormTrovaCodice.CurrentFilter = Trim(CurrentUser)
                                                FormTrovaCodice.PopulateForm()
                                                If FormTrovaCodice.SelectedDescription = "" Then
                                                    FormTrovaCodice.ShowDialog()
                                                End If
                                                Dim dasubito, totrovato As String
                                                dasubito = FormTrovaCodice.SelectedCode
                                                totrovato = FormTrovaCodice.SelectedDescription

                                                FormTrovaCodice.Close()
                                                FormTrovaCodice.Dispose()
                                                ' This test reads column 3 as it was entered, before
                                                ' the chosen code is written back into it.
                                                If UCase(Mid(oggcampo.TextMatrix(row, 3), 1, 1)) = StringTable.GetString2(46) Then
                                                    MsgBox("Numero Fisso non ammesso su riga E." & vbCr & "Ammessa sola NN o %", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                                    FlexFA.TextMatrix(row, 3) = StringTable.GetString2(480)
                                                    FlexFA.TextMatrix(row, 4) = StringTable.GetString2(480)   'tolgo il dato per eventuale inserimento nn imponibile
                                                End If
                                                ' This warning only informs the user. Processing
                                                ' goes on and the code is kept.
                                                If AppState.IsSecureMode And Mid(CurrentUser & Space(3), 1, 3) <> "20X" Then
                                                    If Mid(dasubito, 1, 3) = StringTable.GetString2(342) & "00" Then
                                                        MsgBox("Percentuale " & dasubito & " non utilizzabile su acconto." & vbCr &
                                                               StringTable.GetString2(342) & "00 usata da ritenuta", MsgBoxStyle.Information, StringTable.GetString2(1720))
                                                    End If
                                                End If
                                                ' A chosen code starting with GetString2(46) is
                                                ' dropped. Column 3 then ends up blank, and column 4
                                                ' gets the blank description.
                                                If Mid(dasubito, 1, 1) = StringTable.GetString2(46) Then
                                                    MsgBox("Codice >> N. << non ammesso." & vbCr & "Usare Codice 99 oppure scegliere le perc.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                                    dasubito = ""
                                                    totrovato = ""
                                                End If

                                                oggcampo.TextMatrix(row, 3) = dasubito

                                                ' A chosen code that Val reads as 0 puts its
                                                ' description, cut to at most 11 characters, into
                                                ' column 4. Any other code is used as a rate on the
                                                ' column 2 amount.
                                                If Val(dasubito) = 0 Then

                                                    oggcampo.TextMatrix(row, 4) = Mid(totrovato & Space(11), 1, 11).TrimEnd
                                                Else
                                                    Dim imp As Decimal
                                                    Dim pinnnn As Decimal = Val(AmountFormatter.NormalizeDecimalText(oggcampo.TextMatrix(row, 2)))
                                                    Dim posc As Decimal
                                                    ' Fix truncates rate × amount × 10 toward zero,
                                                    ' which keeps one decimal. For example, rate 22 and
                                                    ' amount 10.013 give 2202.86, which becomes 2202,
                                                    ' then 220.2, then 2.202 after dividing by 100.
                                                    ' AppHelpers.RoundAmount is applied last, and the
                                                    ' result is written with two decimals.
                                                    posc = Fix(Val(dasubito) * pinnnn * 10)
                                                    posc = posc / 10
                                                    imp = CDbl(Math.Round(posc / 100, 3))
                                                    imp = AppHelpers.RoundAmount(imp)
                                                    oggcampo.TextMatrix(row, 4) = AmountFormatter.FormatDecimal(imp, 2)
                                                End If
                                                ' The "!" mark in column 7 is set only when
                                                ' AbortOnFailure is False.
                                                If AbortOnFailure = False Then FlexFA.TextMatrix(row, 7) = "!"
                                            End If


                                        End If
                                        oggcampo = Nothing
                                    End If
                                    ' Val reads "S" and "!" as 0, so only rows whose column 7 text
                                    ' reads as -1 are copied to FlexFV and counted in the totals.
                                    If Val(FlexFA.TextMatrix(row, 7)) = -1 Then
                                        FlexFV.TextMatrix(outRow, 2) = FlexFA.TextMatrix(row, 2)   'old ImpImp
                                        FlexFV.TextMatrix(outRow, 3) = FlexFA.TextMatrix(row, 3)
                                        FlexFV.TextMatrix(outRow, 4) = FlexFA.TextMatrix(row, 4)
                                        FlexFV.TextMatrix(outRow, 6) = FlexFA.TextMatrix(row, 6) 'old segno


                                        ' Column 0 gets ConfigValue6, and column 1 gets
                                        ' strDescrizione as it stands after
                                        ' RecordLookup.FindRecord, starting from empty.
                                        If Trim(FlexFA.TextMatrix(row, 0)) <> "" Or row = 0 Then
                                            FlexFV.TextMatrix(outRow, 0) = ConfigValue6
                                            Dim cod1 As String = ConfigValue6
                                            Dim numero As String = cod1
                                            Dim strDescrizione As String = ""
                                            RecordLookup.FindRecord(cod1, numero, strDescrizione, True)
                                            FlexFV.TextMatrix(outRow, 1) = strDescrizione
                                        Else
                                            FlexFV.TextMatrix(outRow, 0) = StringTable.GetString2(480)
                                            FlexFV.TextMatrix(outRow, 1) = StringTable.GetString2(480)
                                        End If
                                        ' Each amount is rounded to two decimals, and each running
                                        ' total is rounded again after every addition. For
                                        ' example, rows of 100.00 with 22.00 VAT and 50.00 with
                                        ' 11.00 VAT give 150.00 taxable, 33.00 VAT and a document
                                        ' total of 183.00.
                                        rowTaxable = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(row, 2))), 2) 'imp
                                        rowVat = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(row, 4))), 2) 'iva
                                        taxableTotal = Math.Round(taxableTotal + rowTaxable, 2)
                                        vatTotal = Math.Round(vatTotal + rowVat, 2)
                                        outRow = outRow + 1
                                    Else
                                        ' A row that is not copied has its FlexFV cells set at the
                                        ' same row index, not at outRow. Its FlexFA column 5 is
                                        ' also marked "TOGLIERE".
                                        FlexFV.TextMatrix(row, 1) = StringTable.GetString2(480)
                                        FlexFV.TextMatrix(row, 2) = "25.84"
                                        FlexFV.TextMatrix(row, 3) = StringTable.GetString2(480)
                                        FlexFV.TextMatrix(row, 4) = "25.84"
                                        FlexFV.TextMatrix(row, 5) = StringTable.GetString2(480)
                                        FlexFV.TextMatrix(row, 6) = FlexFA.TextMatrix(row, 6)
                                        FlexFA.TextMatrix(row, 5) = "TOGLIERE"
                                    End If
                                End If
                            Next
                            ' The total is the sum of two values already rounded to two decimals,
                            ' so it is formatted without another round.
                            documentTotal = taxableTotal + vatTotal
                            txtTotMaskFV.Text = AmountFormatter.FormatDecimal(documentTotal, 2)
                            ' All six total cells are cleared, then one column is filled. With the
                            ' GetString2(46) status the document total goes to column 3 and taxable and
                            ' VAT to column 2; otherwise the columns are swapped.
                            FlexGC.TextMatrix(0, 2) = StringTable.GetString2(480) : FlexGC.TextMatrix(0, 3) = StringTable.GetString2(480)
                            FlexGC.TextMatrix(1, 2) = StringTable.GetString2(480) : FlexGC.TextMatrix(2, 2) = StringTable.GetString2(480)
                            FlexGC.TextMatrix(1, 3) = StringTable.GetString2(480) : FlexGC.TextMatrix(2, 3) = StringTable.GetString2(480)


                            If CurrentStatus = StringTable.GetString2(46) Then
                                FlexGC.TextMatrix(0, 3) = txtTotMaskFV.Text
                                FlexGC.TextMatrix(1, 2) = AmountFormatter.FormatDecimal(taxableTotal, 2)
                                FlexGC.TextMatrix(2, 2) = AmountFormatter.FormatDecimal(vatTotal, 2)
                            Else
                                FlexGC.TextMatrix(0, 2) = txtTotMaskFV.Text
                                FlexGC.TextMatrix(1, 3) = AmountFormatter.FormatDecimal(taxableTotal, 2)
                                FlexGC.TextMatrix(2, 3) = AmountFormatter.FormatDecimal(vatTotal, 2)
                            End If
                        End If
                    End If
                    ' This closes what OpenReportTertiaryTable opened, even when the form is hidden or
                    ' FlexFA lacks focus.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                    Apollo.ApolloAPI.sx_Close()
                End If
            End If
            ' This sum covers every FlexFA row, whatever its column 7 flag and whether or not
            ' column 0 is blank, and it runs even when the form was locked or busy. It can
            ' therefore differ from txtTotMaskFV, which counts only the copied rows.
            grandTotal = 0
            For tp As Integer = 0 To FlexFA.RowCount - 1
                lineTaxable = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(tp, 2))), 2) 'imp
                lineVat = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(tp, 4))), 2) ' iva
                grandTotal = Math.Round(grandTotal + lineTaxable + lineVat, 2)
            Next
            ' UpdateRateiGrid runs on every call that reaches this point, after the grid values
            ' are settled.
            UpdateRateiGrid()
            Me.btnTotaleDinamico.Text = "Sto.Fatt." & AmountFormatter.FormatDecimal(grandTotal, 2) & " € "
            If Not wasBusy Then IsBusy = False
            ' True is returned even when the lock or busy state skipped all grid work.
            result = True
            Return result
        End Function
    End Class
End Namespace
