' Rechecks the codes typed into column 3 of whichever of three grids has focus (goods, customs or
' shipping), then recomputes every total the form shows. A code with the percentage prefix
' produces a companion row in rows 5 to 8, priced from the source row and given an account from
' AccountLookupForm. Any other code is resolved through a silent VatRateForm lookup and, if
' numeric, priced as a rate on the row amount. The work area opened by
' BatchRunner.OpenReportTertiaryTable is closed before the account lookup dialog and reopened
' after it. IsLoading, SkipValidation and the AppState lookup fields are state shared with the
' rest of the form.
Imports AccountLookup
Imports AmountTools
Imports App.VatDetails
Imports CodeUtils
Imports Data
Imports Dialogs
Imports Formatting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace Invoicing6
    Partial Friend Class InvoiceEntryForm
        Inherits Form

        ''' <summary>
        ''' IsSped turns on the per-row code handling. Without it, the grid branches only set
        ''' IsLoading and walk the rows without touching them, and the call amounts to a totals
        ''' refresh. RowSped of 2 or 3, together with IsSped, first wipes the rows generated by an
        ''' earlier pass. The result is False whenever a code is refused or the work area cannot be
        ''' reopened after the account lookup. It is True once the totals at the end have been
        ''' recomputed.
        ''' </summary>
        Public Function ValidateEntries(Optional ByVal IsSped As Boolean = False, Optional ByVal RowSped As Integer = -1) As Boolean
            Dim TrovaCampo As String
            Dim TotImpO As Decimal
            Dim VV As Decimal
            Dim NN As Decimal
            Dim TotDaDare As Decimal
            Dim TotALLDA As Decimal
            Dim TotAddebiti As Decimal
            Dim TotImponibile As Decimal
            Dim TotIVA As Decimal
            Dim TotIVASpedizione As Decimal
            Dim TotImponibileSped As Decimal
            Dim TotaleSpedizione As Decimal
            Dim RowT As Integer
            Dim ColT As Integer
            Dim IRow As Integer
            Dim c As Integer
            Dim TT As String
            Dim r As Integer
            Dim i As Integer
            Dim TestoRif As String
            Dim CodiceIva As String
            Dim Risposta As String
            ' Captured on entry, before any grid branch sets IsLoading to True, so the reset at
            ' the end restores False only when this call was not itself nested inside one that had
            ' set it.
            Dim wasLoading As Boolean = IsLoading


            ' Assigning the function name sets the return value, so every Exit Function before the
            ' last line returns False. Those exits also skip the totals section, leaving the
            ' button captions and txtTotaleSpedizione with their earlier values.
            ValidateEntries = False


            ' The grid branches set IsLoading before editing cells, so a nested call made while
            ' they run skips validation and only recomputes totals. Every early exit inside resets
            ' IsLoading and SkipValidation before returning False.
            If Me.Visible AndAlso Not SkipValidation And Not IsLoading Then
                ' Every exit from inside this block first calls
                ' sx_Select(BatchRunner.ReportTertiaryTableArea) and then sx_Close, and so does the
                ' normal end of the block. Keep that pairing when adding an exit or a dialog.
                If BatchRunner.OpenReportTertiaryTable("", True) Then

                    ' ActiveControl is compared by Name with each grid in turn, so only the grid
                    ' that currently holds focus is rechecked. A call made while focus is
                    ' elsewhere does no row work and goes straight to closing the work area and
                    ' then to the totals.
                    If Me.ActiveControl.Name = FlexFA.Name Then
                        ' Set before the first cell write below and left True when this branch
                        ' finishes normally. It is cleared on each refusal path and, for a call
                        ' that was not nested, by the reset at the very end.
                        IsLoading = True
                        ColT = 0
                        ' The position of the current cell is recorded before any row is
                        ' rewritten. The shipping branch later replaces IRow with the fixed code
                        ' column 3.
                        RowT = FlexFA.CurrentCell.RowIndex
                        IRow = FlexFA.CurrentCell.ColumnIndex

                        ' With IsSped and RowSped 2 or 3, every row whose column 3 holds the value
                        ' written into generated rows (GetString2(386244)) is blanked in all
                        ' columns first. The generated lines are then rebuilt by the loop instead
                        ' of stacking on top of earlier ones.
                        If IsSped = True And (RowSped = 3 Or RowSped = 2) Then

                            With FlexFA
                                For i = 0 To .RowCount - 1
                                    ' The comparison is an exact match on the trimmed cell. The
                                    ' Else branch of the row loop below looks only at the first
                                    ' three characters when it decides whether a row was
                                    ' generated.
                                    If Trim(.TextMatrix(i, 3)) = StringTable.GetString2(386244) Then

                                        ' Every column of the matched row is set to
                                        ' GetString2(480), the same value that is written into a
                                        ' code cell when a code is refused.
                                        For r = 0 To .ColumnCount - 1
                                            ' r is borrowed here as the column index. The row loop
                                            ' below restarts it from 0.
                                            .TextMatrix(i, r) = StringTable.GetString2(480)
                                        Next
                                    End If
                                Next

                            End With
                        End If

                        ' A row is handled only when column 0 holds an account. Generated rows
                        ' written below the current r are reached later in this same loop. Their
                        ' column 3 holds the marker, so they fall to the Else branch and its
                        ' three-character marker test.
                        For r = 0 To FlexFA.RowCount - 1
                            If Trim(FlexFA.TextMatrix(r, 0)) <> "" Then
                                ' When IsSped is False the loop body does nothing, so the pass
                                ' changes no cell of this grid.
                                If IsSped Then
                                    ' Uppercasing lets the prefix test below match whether the
                                    ' code was typed in upper or lower case. The raw cell is read
                                    ' again later for the amount, uppercased but not trimmed.
                                    TrovaCampo = Trim(UCase(FlexFA.TextMatrix(r, 3)))

                                    ' TestoRif is reset for each row, so a reference code found on
                                    ' one row never carries over to the account lookup of the
                                    ' next.
                                    TestoRif = ""

                                    ' Padding lets the prefix test and Val work on short entries.
                                    ' An entry that is only the prefix gives Val(" ") = 0 and goes
                                    ' to the else branch. Only a prefix followed by a number above
                                    ' zero is treated as a percentage code.
                                    If Mid(TrovaCampo & Space(1), 1, 1) = StringTable.GetString2(342) And Val(Mid(TrovaCampo & Space(2), 2, 2)) > 0 Then

                                        ' The code passed to the lookup is characters 2–6, with
                                        ' GetString2(1308) replaced by GetString2(480).
                                        Dim Codice As String = Mid(TrovaCampo & Space(6), 2, 5)
                                        ' Characters past the sixth are dropped, so a longer entry
                                        ' is looked up by its first five characters after the
                                        ' prefix. Shorter entries keep their padding spaces until
                                        ' Trim is applied when the code is handed to the form.
                                        Codice = Replace(Codice, StringTable.GetString2(1308), StringTable.GetString2(480))

                                        ' A new form is created for each percentage row and
                                        ' disposed on both the not-found and the found path. It is
                                        ' never shown here.
                                        Dim FrmIva As New VatRateForm
                                        FrmIva.Visible = False
                                        FrmIva.IsClosing = False
                                        ' The form is used as a silent lookup. SelectedDescription
                                        ' is primed with the sentinel GetString2(30560), and if
                                        ' the sentinel is still there after PopulateForm, the code
                                        ' was not found.
                                        FrmIva.SelectedCode = Trim(Codice)
                                        FrmIva.SelectedDescription = StringTable.GetString2(30560)
                                        ' The document type is passed as the filter in every
                                        ' lookup made inside the three grid passes. The two
                                        ' shipping-row lookups near the end of the function set no
                                        ' filter.
                                        FrmIva.CurrentFilter = Trim(DocumentType)
                                        FrmIva.PopulateForm()

                                        If FrmIva.SelectedDescription = StringTable.GetString2(30560) Then
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()

                                            ' Codice is embedded as it stands, before any Trim, so
                                            ' a code shorter than five characters appears in the
                                            ' message followed by its padding spaces.
                                            MsgBox(StringTable.GetString2(487762) & Codice & StringTable.GetString2(487788), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                            FrmIva.Dispose()
                                            ' Clearing the code cell means the next validation
                                            ' pass finds no percentage code on this row.
                                            ' NextCurrentCol is set to the code column, index 3,
                                            ' on every refusal path in all three grids.
                                            FlexFA.TextMatrix(r, 3) = StringTable.GetString2(480)
                                            FlexFA.NextCurrentCol = 3

                                            IsLoading = False
                                            SkipValidation = False

                                            Exit Function
                                        End If
                                        ' This line is reached only when the code was found.
                                        ' Disposing here, before the remaining checks, means none
                                        ' of the later refusal paths has to release the form.
                                        FrmIva.Dispose()

                                        ' Generated lines occupy rows 5 to 8, so a percentage code
                                        ' entered on a row beyond 7 is rejected before any cell is
                                        ' written.
                                        If r > 7 Then
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()

                                            ' The three later refusals use MessageDialog, with its
                                            ' label text set before ShowDialog, instead of MsgBox.
                                            ' Each of them still closes the work area first.
                                            Dim FrmX As New MessageDialog
                                            FrmX.lblTesto.Text = StringTable.GetString2(487866)
                                            FrmX.ShowDialog()

                                            ' The lookup form was already disposed before this
                                            ' refusal, so only the code cell, the column pointer
                                            ' and the two flags are reset here.
                                            FlexFA.TextMatrix(r, 3) = StringTable.GetString2(480)
                                            FlexFA.NextCurrentCol = 3

                                            IsLoading = False
                                            SkipValidation = False

                                            Exit Function
                                        End If

                                        ' In secure mode, percentage codes are refused when the
                                        ' first three characters of DocumentType equal
                                        ' GetString2(332372).
                                        If AppState.IsSecureMode And Mid(DocumentType & Space(3), 1, 3) = StringTable.GetString2(332372) Then
                                            ' The checks run in a fixed order: unknown code, row
                                            ' beyond 7, secure mode for that document type, then
                                            ' locked or connected. The first to fail decides the
                                            ' message, and each one leaves the same state: code
                                            ' cell cleared, flags reset, work area closed.
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()

                                            Dim FrmX As New MessageDialog
                                            FrmX.lblTesto.Text = StringTable.GetString2(487956)
                                            FrmX.ShowDialog()


                                            FlexFA.TextMatrix(r, 3) = StringTable.GetString2(480)
                                            FlexFA.NextCurrentCol = 3

                                            IsLoading = False
                                            SkipValidation = False

                                            Exit Function
                                        End If

                                        ' Percentage codes are refused while
                                        ' AppState.IsReportLocked or AppState.IsConnected is set.
                                        If AppState.IsReportLocked Or AppState.IsConnected Then
                                            ' VB's Or evaluates both AppState flags, and either
                                            ' one being set is enough to refuse the code.
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()


                                            Dim FrmX As New MessageDialog
                                            FrmX.lblTesto.Text = StringTable.GetString2(488150)
                                            FrmX.ShowDialog()


                                            FlexFA.TextMatrix(r, 3) = StringTable.GetString2(480)
                                            FlexFA.NextCurrentCol = 3

                                            IsLoading = False
                                            SkipValidation = False

                                            Exit Function
                                        End If

                                        ' c is always replaced, by 8 or by 9 minus the code count,
                                        ' before any cell is written, so row 0 is never used as
                                        ' the target.
                                        c = 0
                                        ' Row 8 is the lowest slot for generated lines. It is read
                                        ' here without checking RowCount, so the grid must have a
                                        ' row 8.
                                        If Len(Trim(FlexFA.TextMatrix(8, 0))) > 0 Then
                                            Dim NumDDTDaDare As Integer = 0
                                            ' i is reused from the clearing pass. Only rows at or
                                            ' above r are counted, so codes entered further down
                                            ' the grid do not move this row's target. Because the
                                            ' count starts from r, the first percentage code in
                                            ' the grid always targets row 8.
                                            For i = r To 0 Step -1
                                                TT = Trim(UCase(FlexFA.TextMatrix(i, 3)))
                                                ' Unlike the main loop, this count does not require
                                                ' column 0 to hold an account, so a percentage code
                                                ' left on a row with an empty account still shifts
                                                ' the target.
                                                If Mid(TT & Space(1), 1, 1) = StringTable.GetString2(342) And Val(Mid(TT & Space(2), 2, 2)) > 0 Then
                                                    NumDDTDaDare += 1
                                                End If
                                            Next

                                            ' The target row for the generated line counts upward
                                            ' from row 8. Each percentage code found from row r up
                                            ' to row 0 counts once, including row r itself, so the
                                            ' count is at least 1. With 1 code c is 8, with 3
                                            ' codes c is 6, and with 4 codes c is 5. With 5 or
                                            ' more, c would drop below 5, so a message is shown
                                            ' and c falls back to 8, which overwrites the line
                                            ' already held there.
                                            c = 9 - NumDDTDaDare
                                            If c < 5 Then
                                                MsgBox(StringTable.GetString2(488308), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                                c = 8
                                            Else
                                                ' TestoRif is only filled when the target row was
                                                ' found by counting. In the fallback and row-8-empty
                                                ' cases it stays empty, and the reference code below
                                                ' falls back to another value.
                                                TestoRif = Trim(FlexFA.TextMatrix(r, 0))
                                            End If

                                        Else
                                            c = 8
                                            ' With row 8 empty, the generated line goes there and
                                            ' takes the description of the source row.
                                            FlexFA.TextMatrix(c, 1) = FlexFA.TextMatrix(r, 1)
                                        End If

                                        ' Column 4 of both the source row and the generated row
                                        ' get the same value. Column 3 of the generated row gets
                                        ' the value that the clearing pass above looks for.
                                        FlexFA.TextMatrix(r, 4) = StringTable.GetString2(488440)
                                        FlexFA.TextMatrix(c, 4) = StringTable.GetString2(488440)
                                        FlexFA.TextMatrix(c, 3) = StringTable.GetString2(386244)
                                        ' Column 2 holds this value only until the computed amount
                                        ' is written a few lines below, before the account lookup
                                        ' runs.
                                        FlexFA.TextMatrix(c, 2) = StringTable.GetString2(31134)


                                        ' TotImpO starts at 0 so that the generated row shows a
                                        ' zero amount when the test on the next line fails.
                                        TotImpO = CDec(0)
                                        ' The outer test used trimmed text, but this one reads the
                                        ' raw cell. A code typed with a leading space passes the
                                        ' first test, fails here, and gives the generated row an
                                        ' amount of 0.
                                        If UCase(Mid(FlexFA.TextMatrix(r, 3), 1, 1)) = StringTable.GetString2(342) Then
                                            ' Only two characters are read, so the percentage runs
                                            ' from 1 to 99 and any third digit is ignored: a code
                                            ' whose digits are 123 is taken as 12.
                                            VV = Val(Mid(FlexFA.TextMatrix(r, 3), 2, 2))
                                            ' Val reads only a period as the decimal separator and
                                            ' stops at the first character it cannot parse. The
                                            ' cell text goes through NormalizeDecimalText before
                                            ' Val reads it.
                                            NN = Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(r, 2)))
                                            ' Characters 2–3 of the code give the percentage and
                                            ' column 2 gives the amount. For a percentage of 4 on
                                            ' 1234.56: 4 / 100 * 1234.56 = 49.3824, rounded to 3
                                            ' places 49.382, then passed to ArrotondElab and shown
                                            ' with 2 decimals. A non-numeric amount gives Val 0,
                                            ' so the line amount is 0.
                                            TotDaDare = VV / 100 * NN
                                            ' Math.Round on a Decimal rounds half to even, so
                                            ' 49.3825 would become 49.382 and 49.3835 would become
                                            ' 49.384. The value then passes through Double and
                                            ' back into Decimal.
                                            TotDaDare = CDec(CDbl(Math.Round(TotDaDare, 3)))
                                            TotImpO = AppHelpers.RoundAmount(TotDaDare)
                                        End If

                                        ' FormatDecimal is asked for two decimals, so the cell
                                        ' shows the RoundAmount result with two places.
                                        FlexFA.TextMatrix(c, 2) = AmountFormatter.FormatDecimal(TotImpO, 2)

                                        ' The reference code starts from TestoRif. When _docSeries
                                        ' equals GetString2(16796) it is replaced by _docTypeCode.
                                        ' If the member read through CallByName is empty, the
                                        ' account in row 0 column 0 is used.
                                        Dim CodiceRif As Object = TestoRif
                                        If _docSeries = StringTable.GetString2(16796) Then CodiceRif = _docTypeCode
                                        ' CallByName reads the member named by GetString2(488788)
                                        ' at run time from whatever CodiceRif holds, either the
                                        ' String TestoRif or _docTypeCode. The value held must
                                        ' therefore expose that member.
                                        If CallByName(CodiceRif, StringTable.GetString2(488788), CallType.Get) = "" Then
                                            CodiceRif = Trim(FlexFA.TextMatrix(0, 0))
                                        End If

                                        ' The work area is closed before the lookup dialog opens,
                                        ' and it is reopened by OpenReportTertiaryTable after the
                                        ' dialog closes.
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_Close()

                                        ' The lookup form is created for each percentage row and
                                        ' closed after the branches below, whether or not its
                                        ' dialog was shown.
                                        Dim FInputBox As New AccountLookupForm

                                        ' AppState carries both the input and the result of the
                                        ' account lookup. CurrentDescription is primed with the
                                        ' sentinel, so if it is unchanged, nothing was chosen.
                                        AppState.CurrentCode = CStr(CodiceRif)
                                        AppState.CurrentDescription = StringTable.GetString2(30560)

                                        ' These fields are written into shared AppState for the
                                        ' lookup and are not cleared afterwards, so they stay set
                                        ' once the pass ends. The same values are written in all
                                        ' three grid passes.
                                        AppState.LookupEnabled = True
                                        AppState.LookupFieldType = StringTable.GetString2(46092)
                                        AppState.LookupSeries = StringTable.GetString2(16796)
                                        AppState.LookupField1 = StringTable.GetString2(44972)
                                        AppState.LookupField2 = StringTable.GetString2(45954)
                                        AppState.LookupField3 = StringTable.GetString2(46104)
                                        AppState.LookupField4 = StringTable.GetString2(46098)
                                        AppState.LookupField5 = StringTable.GetString2(45960)
                                        AppState.LookupField6 = StringTable.GetString2(16802)

                                        FInputBox.ActionCode = ""
                                        ' A silent lookup through LookupItemCode is tried first.
                                        ' The dialog is shown only when that returns empty and the
                                        ' description still holds the sentinel. The form is closed
                                        ' on either path.
                                        If FInputBox.LookupItemCode(StringTable.GetString2(1580)) = "" Then
                                            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                                                ' CurrentCode is set back to the reference code
                                                ' before the dialog, whatever LookupItemCode left in
                                                ' it.
                                                AppState.CurrentCode = CStr(CodiceRif)
                                                ' Passing Me makes this form the owner of the modal
                                                ' dialog. The work area stays closed while the
                                                ' dialog is open.
                                                FInputBox.ShowDialog(Me)
                                            End If
                                        End If
                                        FInputBox.Close()

                                        ' If the work area cannot be reopened, the function
                                        ' returns False before the chosen account is written to
                                        ' the generated row.
                                        If Not BatchRunner.OpenReportTertiaryTable("", True) Then IsLoading = False : Exit Function

                                        TestoRif = AppState.CurrentCode
                                        ' The account chosen in the lookup, or the sentinel if
                                        ' none, becomes the code and description of the generated
                                        ' row.
                                        FlexFA.TextMatrix(c, 0) = AppState.CurrentCode
                                        FlexFA.TextMatrix(c, 1) = AppState.CurrentDescription
                                        ' ApplyAliquota is given only the two row indices, r for
                                        ' the source row and c for the generated row, after both
                                        ' rows have their code, amount and account. The same call
                                        ' ends the percentage path in all three grids.
                                        ApplyAliquota(r, c)

                                    Else
                                        ' Every other code is looked up as an expense rate, unless
                                        ' its first three characters match the value used to mark
                                        ' generated rows.
                                        If Mid(TrovaCampo & Space(1), 1, 3) <> StringTable.GetString2(386244) Then
                                            ' Risposta holds column 5 as it was before the check
                                            ' below and is not read again after the cell is
                                            ' blanked.
                                            Risposta = FlexFA.TextMatrix(r, 5)

                                            ' Column 5 is blanked when its first four characters
                                            ' equal GetString2(483160).
                                            If Mid(Risposta, 1, 4) = StringTable.GetString2(483160) Then
                                                FlexFA.TextMatrix(r, 5) = StringTable.GetString2(480)
                                            End If
                                            ' The replacement is applied to the whole code here,
                                            ' not to a five-character slice as on the percentage
                                            ' path, so longer codes reach the lookup in full.
                                            TrovaCampo = Replace(TrovaCampo, StringTable.GetString2(1308), StringTable.GetString2(480))

                                            ' This form is shown to the user when the silent
                                            ' lookup fails, unlike the form on the percentage
                                            ' path, and it is released with Close rather than
                                            ' Dispose.
                                            Dim FxCodPag As New VatRateForm
                                            FxCodPag.Visible = False
                                            FxCodPag.IsClosing = False
                                            FxCodPag.SelectedCode = Trim(TrovaCampo)
                                            FxCodPag.SelectedDescription = StringTable.GetString2(30560)
                                            FxCodPag.CurrentFilter = Trim(DocumentType)
                                            FxCodPag.PopulateForm()

                                            ' The selection dialog is shown only when the silent
                                            ' lookup leaves the sentinel in place. Code and
                                            ' description are read from the form after it closes.
                                            If FxCodPag.SelectedDescription = StringTable.GetString2(30560) Then FxCodPag.ShowDialog()

                                            ' Both values are copied before the form is closed,
                                            ' since they are read from the form's own properties.
                                            Dim OOExit As String = FxCodPag.SelectedCode
                                            Dim ActRicord As String = FxCodPag.SelectedDescription
                                            FxCodPag.Close()

                                            ' This test looks at the cell's own text, not at the
                                            ' code returned by the lookup.
                                            If UCase(Mid(FlexFA.TextMatrix(r, 3), 1, 1)) = StringTable.GetString2(46) Then
                                                MsgBox(StringTable.GetString2(488464) _
                                                   , MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                                ' Both cells are written again further down, column
                                                ' 3 from OOExit and column 4 from the description or
                                                ' the computed amount.
                                                FlexFA.TextMatrix(r, 3) = StringTable.GetString2(480)
                                                FlexFA.TextMatrix(r, 4) = StringTable.GetString2(480)
                                            End If


                                            ' Outside the document type checked above, secure mode
                                            ' only shows a notice for codes starting with
                                            ' GetString2(488800). The code is still accepted.
                                            If AppState.IsSecureMode And Mid(DocumentType & Space(3), 1, 3) <> StringTable.GetString2(332372) Then
                                                ' Mid returns the whole string when OOExit is
                                                ' shorter than three characters, so this test needs
                                                ' no padding.
                                                If Mid(OOExit, 1, 3) = StringTable.GetString2(488800) Then
                                                    MsgBox(StringTable.GetString2(488810) & OOExit & StringTable.GetString2(488892) _
                                                       , MsgBoxStyle.Information, StringTable.GetString2(1720))
                                                End If
                                            End If

                                            ' A returned code starting with GetString2(46) is
                                            ' refused. The row keeps an empty code and an empty
                                            ' description.
                                            If Mid(OOExit, 1, 1) = StringTable.GetString2(46) Then
                                                MsgBox(StringTable.GetString2(488940) _
                                                   , MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                                ' With both cleared, the row gets an empty code.
                                                ' Val("") is 0, which sends the row to the
                                                ' description path, and that path writes an empty
                                                ' column 4.
                                                OOExit = ""
                                                ActRicord = ""
                                            End If

                                            FlexFA.TextMatrix(r, 3) = OOExit
                                            ' A code that is not numeric puts up to 11 characters
                                            ' of its description in column 4. A numeric code is
                                            ' used as a percentage of the row amount in column 2.
                                            If Val(OOExit) = 0 Then
                                                ' Val stops at the first non-numeric character, so a
                                                ' code beginning with digits, such as 12A, takes the
                                                ' numeric path with rate 12. A code of 0, or one
                                                ' starting with a letter, takes this path. The
                                                ' description is cut to 11 characters and trailing
                                                ' spaces are removed: ABCDEFGHIJKLM becomes
                                                ' ABCDEFGHIJK.
                                                FlexFA.TextMatrix(r, 4) = Mid(ActRicord & Space(11), 1, 11).TrimEnd
                                            Else

                                                ' CInOut is the row amount from column 2.
                                                ' Non-numeric text gives 0, and the computed expense
                                                ' is then 0.
                                                Dim CInOut As Decimal = CDec(Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(r, 2))))
                                                ' Rate times amount is scaled by 10 and truncated
                                                ' toward zero with Fix, so the amount keeps one
                                                ' decimal before the percentage is applied. For code
                                                ' 22 on 10.07: 22 * 10.07 * 10 = 2215.4, Fix gives
                                                ' 2215, /10 gives 221.5, /100 gives 2.215, rounded
                                                ' to 3 places and then passed to ArrotondElab.
                                                Dim TotSpeseSpe As Decimal = CDec(Fix(Val(OOExit) * CDec(CInOut) * 10))
                                                ' Fix truncates toward zero for negatives too. Rate
                                                ' 22 on -10.07 gives -2215.4 once scaled, Fix gives
                                                ' -2215, and the expense comes to -2.215 before
                                                ' rounding.
                                                TotSpeseSpe = TotSpeseSpe / 10

                                                ' The value is rounded to three places, half to
                                                ' even, and then passed through Double and back into
                                                ' Decimal before RoundAmount.
                                                Dim TotSpesD As Decimal = CDec(CDbl(Math.Round(TotSpeseSpe / 100, 3)))
                                                Dim TotSpesA As Decimal = AppHelpers.RoundAmount(TotSpesD)

                                                ' The formatted expense replaces whatever column 4
                                                ' held, including a description written by an
                                                ' earlier pass.
                                                FlexFA.TextMatrix(r, 4) = AmountFormatter.FormatDecimal(TotSpesA, 2)

                                            End If
                                        End If
                                    End If
                                End If
                            End If

                        Next

                    End If


                    ' The customs grid follows the same rules as the goods grid. In addition, it
                    ' sums the expense amounts of rows with a numeric code into TotALLDA.
                    If Me.ActiveControl.Name = FlexFA_DOGANA.Name Then
                        ' Set here for the same reason as in the goods branch, and cleared by the
                        ' same refusal paths and by the final reset.
                        IsLoading = True

                        ColT = 0
                        RowT = FlexFA_DOGANA.CurrentCell.RowIndex
                        IRow = FlexFA_DOGANA.CurrentCell.ColumnIndex

                        ' The clearing pass works on this grid only. Generated rows in the goods
                        ' and shipping grids are left as they are.
                        If IsSped = True And (RowSped = 3 Or RowSped = 2) Then

                            With FlexFA_DOGANA
                                For i = 0 To .RowCount - 1
                                    If Trim(.TextMatrix(i, 3)) = StringTable.GetString2(386244) Then

                                        For r = 0 To .ColumnCount - 1
                                            .TextMatrix(i, r) = StringTable.GetString2(480)
                                        Next
                                    End If
                                Next

                            End With
                        End If

                        ' Only rows that take the numeric-rate path in this pass add to TotALLDA.
                        ' Percentage-deduction rows and non-numeric codes add nothing.
                        TotALLDA = CDec(0)

                        For r = 0 To FlexFA_DOGANA.RowCount - 1
                            If Trim(FlexFA_DOGANA.TextMatrix(r, 0)) <> "" Then
                                ' Without IsSped the loop adds nothing, so TotALLDA stays 0 and a
                                ' zero total is written to the two shipping fields after the loop.
                                If IsSped Then


                                    ''' CODICI SPESE
                                    CodiceIva = Trim(UCase(FlexFA_DOGANA.TextMatrix(r, 3)))
                                    ' CodiceIva plays the part that TrovaCampo plays in the goods
                                    ' pass: the trimmed, uppercased code from column 3.
                                    TestoRif = ""


                                    ' The percentage test is the same as in the goods pass: the
                                    ' prefix in the first position and a number above zero in the
                                    ' next two.
                                    If Mid(CodiceIva & Space(1), 1, 1) = StringTable.GetString2(342) And Val(Mid(CodiceIva & Space(2), 2, 2)) > 0 Then

                                        Dim Codice As String = Mid(CodiceIva & Space(6), 2, 5)
                                        Codice = Replace(Codice, StringTable.GetString2(1308), StringTable.GetString2(480))

                                        ' The customs pass creates its own form for each row, with
                                        ' the same inputs as the goods pass, so the same sentinel
                                        ' test applies to its result.
                                        Dim FrmIva As New VatRateForm
                                        FrmIva.Visible = False
                                        FrmIva.IsClosing = False
                                        FrmIva.SelectedCode = Trim(Codice)
                                        FrmIva.SelectedDescription = StringTable.GetString2(30560)
                                        FrmIva.CurrentFilter = Trim(DocumentType)
                                        FrmIva.PopulateForm()

                                        ' A percentage code that the rate lookup does not find
                                        ' ends the whole call. Rows of this grid after r are not
                                        ' processed, and TotALLDA is never written.
                                        If FrmIva.SelectedDescription = StringTable.GetString2(30560) Then
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()

                                            MsgBox(StringTable.GetString2(487762) & Codice & StringTable.GetString2(487788), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                            FrmIva.Dispose()
                                            FlexFA_DOGANA.TextMatrix(r, 3) = StringTable.GetString2(480)
                                            FlexFA_DOGANA.NextCurrentCol = 3

                                            IsLoading = False
                                            SkipValidation = False

                                            Exit Function
                                        End If
                                        FrmIva.Dispose()


                                        ' Rows 5 to 8 of this grid are also used for generated
                                        ' lines, so the same row limit applies here.
                                        If r > 7 Then
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()


                                            Dim FrmX As New MessageDialog
                                            FrmX.lblTesto.Text = StringTable.GetString2(487866)
                                            FrmX.ShowDialog()


                                            FlexFA_DOGANA.TextMatrix(r, 3) = StringTable.GetString2(480)
                                            FlexFA_DOGANA.NextCurrentCol = 3

                                            IsLoading = False
                                            SkipValidation = False

                                            Exit Function
                                        End If

                                        If AppState.IsSecureMode And Mid(DocumentType & Space(3), 1, 3) = StringTable.GetString2(332372) Then
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()

                                            Dim FrmX As New MessageDialog
                                            FrmX.lblTesto.Text = StringTable.GetString2(487956)
                                            FrmX.ShowDialog()


                                            FlexFA_DOGANA.TextMatrix(r, 3) = StringTable.GetString2(480)
                                            FlexFA_DOGANA.NextCurrentCol = 3

                                            IsLoading = False
                                            SkipValidation = False

                                            Exit Function
                                        End If

                                        If AppState.IsReportLocked Or AppState.IsConnected Then
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()

                                            Dim FrmX As New MessageDialog
                                            FrmX.lblTesto.Text = StringTable.GetString2(488150)
                                            FrmX.ShowDialog()

                                            FlexFA_DOGANA.TextMatrix(r, 3) = StringTable.GetString2(480)
                                            FlexFA_DOGANA.NextCurrentCol = 3

                                            IsLoading = False
                                            SkipValidation = False

                                            Exit Function
                                        End If


                                        c = 0
                                        ' Row 8 of the customs grid is read in the same way, so
                                        ' this grid too must have at least nine rows.
                                        If Len(Trim(FlexFA_DOGANA.TextMatrix(8, 0))) > 0 Then
                                            Dim NumDDTDaDare As Integer = 0
                                            For i = r To 0 Step -1
                                                TT = Trim(UCase(FlexFA_DOGANA.TextMatrix(i, 3)))
                                                If Mid(TT & Space(1), 1, 1) = StringTable.GetString2(342) And Val(Mid(TT & Space(2), 2, 2)) > 0 Then
                                                    NumDDTDaDare += 1
                                                End If
                                            Next

                                            ' With two codes, one above r and one at r, the count
                                            ' is 2 and the generated line goes to row 7.
                                            c = 9 - NumDDTDaDare
                                            If c < 5 Then
                                                MsgBox(StringTable.GetString2(488308), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                                c = 8
                                            Else
                                                ' TestoRif takes this row's own account. It becomes
                                                ' the reference for the account lookup unless
                                                ' _docSeries selects _docTypeCode.
                                                TestoRif = Trim(FlexFA_DOGANA.TextMatrix(r, 0))
                                            End If

                                        Else
                                            c = 8
                                            FlexFA_DOGANA.TextMatrix(c, 1) = FlexFA_DOGANA.TextMatrix(r, 1)
                                        End If

                                        FlexFA_DOGANA.TextMatrix(r, 4) = StringTable.GetString2(488440)
                                        FlexFA_DOGANA.TextMatrix(c, 4) = StringTable.GetString2(488440)
                                        FlexFA_DOGANA.TextMatrix(c, 3) = StringTable.GetString2(386244)
                                        FlexFA_DOGANA.TextMatrix(c, 2) = StringTable.GetString2(31134)

                                        TotImpO = CDec(0)
                                        If UCase(Mid(FlexFA_DOGANA.TextMatrix(r, 3), 1, 1)) = StringTable.GetString2(342) Then
                                            VV = Val(Mid(FlexFA_DOGANA.TextMatrix(r, 3), 2, 2))
                                            NN = Val(AmountFormatter.NormalizeDecimalText(FlexFA_DOGANA.TextMatrix(r, 2)))
                                            ' For a percentage of 10 on 250.00: 10 / 100 * 250 =
                                            ' 25, which stays 25.000 after rounding to three
                                            ' places before RoundAmount.
                                            TotDaDare = VV / 100 * NN
                                            TotDaDare = CDec(CDbl(Math.Round(TotDaDare, 3)))
                                            TotImpO = AppHelpers.RoundAmount(TotDaDare)
                                        End If
                                        FlexFA_DOGANA.TextMatrix(c, 2) = AmountFormatter.FormatDecimal(TotImpO, 2)

                                        Dim CodiceRif As Object = TestoRif
                                        If _docSeries = StringTable.GetString2(16796) Then CodiceRif = _docTypeCode


                                        If CallByName(CodiceRif, StringTable.GetString2(488788), CallType.Get) = "" Then
                                            CodiceRif = Trim(FlexFA_DOGANA.TextMatrix(0, 0))
                                        End If

                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_Close()

                                        Dim FInputBox As New AccountLookupForm

                                        AppState.CurrentCode = CStr(CodiceRif)
                                        AppState.CurrentDescription = StringTable.GetString2(30560)

                                        AppState.LookupEnabled = True
                                        AppState.LookupFieldType = StringTable.GetString2(46092)
                                        AppState.LookupSeries = StringTable.GetString2(16796)
                                        AppState.LookupField1 = StringTable.GetString2(44972)
                                        AppState.LookupField2 = StringTable.GetString2(45954)
                                        AppState.LookupField3 = StringTable.GetString2(46104)
                                        AppState.LookupField4 = StringTable.GetString2(46098)
                                        AppState.LookupField5 = StringTable.GetString2(45960)
                                        AppState.LookupField6 = StringTable.GetString2(16802)

                                        FInputBox.ActionCode = ""
                                        ' The silent lookup is tried with a fixed search string.
                                        ' If it returns a value, or changes the description away
                                        ' from the sentinel, no dialog appears.
                                        If FInputBox.LookupItemCode(StringTable.GetString2(1580)) = "" Then
                                            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                                                AppState.CurrentCode = CStr(CodiceRif)
                                                FInputBox.ShowDialog(Me)
                                            End If
                                        End If
                                        FInputBox.Close()

                                        ' A failed reopen returns False before the TotALLDA writes
                                        ' and the totals section run.
                                        If Not BatchRunner.OpenReportTertiaryTable("", True) Then IsLoading = False : Exit Function

                                        TestoRif = AppState.CurrentCode
                                        FlexFA_DOGANA.TextMatrix(c, 0) = AppState.CurrentCode
                                        FlexFA_DOGANA.TextMatrix(c, 1) = AppState.CurrentDescription
                                        ApplyAliquota(r, c)

                                    Else
                                        ' Generated rows, and any code whose first three
                                        ' characters match the marker, are passed over and add
                                        ' nothing to TotALLDA.
                                        If Mid(CodiceIva & Space(1), 1, 3) <> StringTable.GetString2(386244) Then
                                            Risposta = FlexFA_DOGANA.TextMatrix(r, 5)
                                            ' Only column 5 of the current row is affected, before
                                            ' the rate lookup, whichever code the lookup then
                                            ' returns.
                                            If Mid(Risposta, 1, 4) = StringTable.GetString2(483160) Then
                                                FlexFA_DOGANA.TextMatrix(r, 5) = StringTable.GetString2(480)
                                            End If

                                            CodiceIva = Replace(CodiceIva, StringTable.GetString2(1308), StringTable.GetString2(480))


                                            Dim FxCodPag As New VatRateForm
                                            FxCodPag.Visible = False
                                            FxCodPag.IsClosing = False
                                            FxCodPag.SelectedCode = Trim(CodiceIva)
                                            FxCodPag.SelectedDescription = StringTable.GetString2(30560)
                                            FxCodPag.CurrentFilter = Trim(DocumentType)
                                            FxCodPag.PopulateForm()

                                            ' If the silent lookup misses, the rate dialog is
                                            ' shown with the work area still open, whereas the
                                            ' account lookup runs only after the work area is
                                            ' closed.
                                            If FxCodPag.SelectedDescription = StringTable.GetString2(30560) Then FxCodPag.ShowDialog()

                                            Dim OOExit As String = FxCodPag.SelectedCode
                                            Dim ActRicord As String = FxCodPag.SelectedDescription
                                            FxCodPag.Close()

                                            If UCase(Mid(FlexFA_DOGANA.TextMatrix(r, 3), 1, 1)) = StringTable.GetString2(46) Then
                                                MsgBox(StringTable.GetString2(488464) _
                                                   , MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                                FlexFA_DOGANA.TextMatrix(r, 3) = StringTable.GetString2(480)
                                                FlexFA_DOGANA.TextMatrix(r, 4) = StringTable.GetString2(480)
                                            End If

                                            If AppState.IsSecureMode And Mid(DocumentType & Space(3), 1, 3) <> StringTable.GetString2(332372) Then
                                                If Mid(OOExit, 1, 3) = StringTable.GetString2(488800) Then
                                                    MsgBox(StringTable.GetString2(488810) & OOExit & StringTable.GetString2(488892) _
                                                       , MsgBoxStyle.Information, StringTable.GetString2(1720))
                                                End If
                                            End If

                                            ' A refused code leaves OOExit empty, which gives Val
                                            ' 0 below, so the row adds nothing to TotALLDA.
                                            If Mid(OOExit, 1, 1) = StringTable.GetString2(46) Then
                                                MsgBox(StringTable.GetString2(488940) _
                                                   , MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                                OOExit = ""
                                                ActRicord = ""
                                            End If

                                            FlexFA_DOGANA.TextMatrix(r, 3) = OOExit

                                            If Val(OOExit) = 0 Then
                                                FlexFA_DOGANA.TextMatrix(r, 4) = Mid(ActRicord & Space(11), 1, 11).TrimEnd
                                            Else
                                                Dim CInOut As Decimal = CDec(Val(AmountFormatter.NormalizeDecimalText(FlexFA_DOGANA.TextMatrix(r, 2))))
                                                ' For code 5 on 1000.00: 5 * 1000 * 10 = 50000, Fix
                                                ' keeps 50000, /10 gives 5000, /100 gives 50.000.
                                                ' The RoundAmount result is then shown in column 4
                                                ' and added to TotALLDA.
                                                Dim TotSpeseSpe As Decimal = CDec(Fix(Val(OOExit) * CDec(CInOut) * 10))
                                                TotSpeseSpe = TotSpeseSpe / 10

                                                Dim TotSpesD As Decimal = CDec(CDbl(Math.Round(TotSpeseSpe / 100, 3)))
                                                Dim TotSpesA As Decimal = AppHelpers.RoundAmount(TotSpesD)

                                                FlexFA_DOGANA.TextMatrix(r, 4) = AmountFormatter.FormatDecimal(TotSpesA, 2)

                                                ' Amounts are added after RoundAmount, so TotALLDA
                                                ' is the sum of the RoundAmount results written for
                                                ' numeric-rate rows in this pass.
                                                TotALLDA = TotALLDA + TotSpesA
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next

                        ' Both fields are recomputed from the grids further down, so these values
                        ' hold only until then.
                        txtTotaleSpedizione.Text = AmountFormatter.FormatDecimal(TotALLDA, 2)
                        FlexFA_SPEDIZ.TextMatrix(0, 2) = AmountFormatter.FormatDecimal(TotALLDA, 2)
                    End If


                    ' The shipping grid follows the same rules as the goods grid, working through
                    ' the DESCRITTUR alias, with column 3 as the code column.
                    If Me.ActiveControl.Name = FlexFA_SPEDIZ.Name Then
                        IsLoading = True
                        ColT = 0
                        RowT = FlexFA_SPEDIZ.CurrentCell.RowIndex
                        IRow = FlexFA_SPEDIZ.CurrentCell.ColumnIndex

                        If IsSped = True And (RowSped = 3 Or RowSped = 2) Then

                            With FlexFA_SPEDIZ
                                For i = 0 To .RowCount - 1
                                    If Trim(.TextMatrix(i, 3)) = StringTable.GetString2(386244) Then

                                        For r = 0 To .ColumnCount - 1
                                            .TextMatrix(i, r) = StringTable.GetString2(480)
                                        Next
                                    End If
                                Next
                            End With
                        End If


                        ' Rows 0 and 1 of this grid can be given accounts and codes at the end of
                        ' the function. On a later call with IsSped set, they are then processed
                        ' here like any other row with an account.
                        For r = 0 To FlexFA_SPEDIZ.RowCount - 1
                            If Trim(FlexFA_SPEDIZ.TextMatrix(r, 0)) <> "" Then
                                If IsSped Then
                                    ' IRow is reassigned on every row and replaces the
                                    ' current-cell column read when the branch started. From here
                                    ' on it only selects the code column.
                                    IRow = 3
                                    Dim DESCRITTUR As UC_FLEXGRID.UC_DataGridView = FlexFA_SPEDIZ
                                    TrovaCampo = Trim(UCase(DESCRITTUR.TextMatrix(r, IRow)))
                                    TestoRif = ""

                                    If Mid(TrovaCampo & Space(1), 1, 1) = StringTable.GetString2(342) And Val(Mid(TrovaCampo & Space(2), 2, 2)) > 0 Then

                                        Dim Codice As String = Mid(TrovaCampo & Space(6), 2, 5)
                                        Codice = Replace(Codice, StringTable.GetString2(1308), StringTable.GetString2(480))


                                        Dim FrmIva As New VatRateForm
                                        FrmIva.Visible = False
                                        FrmIva.IsClosing = False
                                        FrmIva.SelectedCode = Trim(Codice)
                                        FrmIva.SelectedDescription = StringTable.GetString2(30560)
                                        FrmIva.CurrentFilter = Trim(DocumentType)
                                        FrmIva.PopulateForm()

                                        If FrmIva.SelectedDescription = StringTable.GetString2(30560) Then
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()

                                            MsgBox(StringTable.GetString2(487762) & Codice & StringTable.GetString2(487788), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                            FrmIva.Dispose()
                                            DESCRITTUR.TextMatrix(r, 3) = StringTable.GetString2(480)
                                            DESCRITTUR.NextCurrentCol = 3

                                            IsLoading = False
                                            SkipValidation = False

                                            Exit Function
                                        End If
                                        FrmIva.Dispose()


                                        ' The same row limit holds here, so percentage codes on
                                        ' shipping rows 8 and beyond are refused before any cell
                                        ' is written.
                                        If r > 7 Then
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()


                                            Dim FrmX As New MessageDialog
                                            FrmX.lblTesto.Text = StringTable.GetString2(487866)
                                            FrmX.ShowDialog()

                                            DESCRITTUR.TextMatrix(r, 3) = StringTable.GetString2(480)
                                            DESCRITTUR.NextCurrentCol = 3

                                            IsLoading = False
                                            SkipValidation = False

                                            Exit Function
                                        End If

                                        If AppState.IsSecureMode And Mid(DocumentType & Space(3), 1, 3) = StringTable.GetString2(332372) Then
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()

                                            Dim FrmX As New MessageDialog
                                            FrmX.lblTesto.Text = StringTable.GetString2(487956)
                                            FrmX.ShowDialog()

                                            DESCRITTUR.TextMatrix(r, 3) = StringTable.GetString2(480)
                                            DESCRITTUR.NextCurrentCol = 3

                                            IsLoading = False
                                            SkipValidation = False

                                            Exit Function
                                        End If

                                        If AppState.IsReportLocked Or AppState.IsConnected Then
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()

                                            Dim FrmX As New MessageDialog
                                            FrmX.lblTesto.Text = StringTable.GetString2(488150)
                                            FrmX.ShowDialog()

                                            DESCRITTUR.TextMatrix(r, 3) = StringTable.GetString2(480)
                                            DESCRITTUR.NextCurrentCol = 3

                                            IsLoading = False
                                            SkipValidation = False

                                            Exit Function
                                        End If

                                        c = 0
                                        ' The shipping grid must also have a row 8 for this read.
                                        If Len(Trim(DESCRITTUR.TextMatrix(8, 0))) > 0 Then
                                            Dim NumDDTDaDare As Integer = 0
                                            For i = r To 0 Step -1
                                                TT = Trim(UCase(DESCRITTUR.TextMatrix(i, 3)))
                                                If Mid(TT & Space(1), 1, 1) = StringTable.GetString2(342) And Val(Mid(TT & Space(2), 2, 2)) > 0 Then
                                                    NumDDTDaDare += 1
                                                End If
                                            Next

                                            c = 9 - NumDDTDaDare
                                            If c < 5 Then

                                                MsgBox(StringTable.GetString2(488308), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                                c = 8
                                            Else
                                                TestoRif = Trim(DESCRITTUR.TextMatrix(r, 0))
                                            End If

                                        Else
                                            c = 8
                                            DESCRITTUR.TextMatrix(c, 1) = DESCRITTUR.TextMatrix(r, 1)
                                        End If

                                        DESCRITTUR.TextMatrix(r, 4) = StringTable.GetString2(488440)
                                        DESCRITTUR.TextMatrix(c, 4) = StringTable.GetString2(488440)
                                        DESCRITTUR.TextMatrix(c, 3) = StringTable.GetString2(386244)
                                        DESCRITTUR.TextMatrix(c, 2) = StringTable.GetString2(31134)

                                        TotImpO = CDec(0)
                                        If UCase(Mid(DESCRITTUR.TextMatrix(r, 3), 1, 1)) = StringTable.GetString2(342) Then
                                            VV = Val(Mid(DESCRITTUR.TextMatrix(r, 3), 2, 2))
                                            NN = Val(AmountFormatter.NormalizeDecimalText(DESCRITTUR.TextMatrix(r, 2)))
                                            TotDaDare = VV / 100 * NN
                                            TotDaDare = CDec(CDbl(Math.Round(TotDaDare, 3)))
                                            TotImpO = AppHelpers.RoundAmount(TotDaDare)
                                        End If
                                        ' The generated shipping line's amount sits in column 2,
                                        ' so it becomes part of the shipping taxable sum at the
                                        ' end of the function.
                                        DESCRITTUR.TextMatrix(c, 2) = AmountFormatter.FormatDecimal(TotImpO, 2)

                                        Dim CodiceRif As Object = TestoRif
                                        If _docSeries = StringTable.GetString2(16796) Then CodiceRif = _docTypeCode


                                        If CallByName(CodiceRif, StringTable.GetString2(488788), CallType.Get) = "" Then
                                            CodiceRif = Trim(DESCRITTUR.TextMatrix(0, 0))
                                        End If

                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_Close()

                                        Dim FInputBox As New AccountLookupForm

                                        AppState.CurrentCode = CStr(CodiceRif)
                                        AppState.CurrentDescription = StringTable.GetString2(30560)

                                        AppState.LookupEnabled = True
                                        AppState.LookupFieldType = StringTable.GetString2(46092)
                                        AppState.LookupSeries = StringTable.GetString2(16796)
                                        AppState.LookupField1 = StringTable.GetString2(44972)
                                        AppState.LookupField2 = StringTable.GetString2(45954)
                                        AppState.LookupField3 = StringTable.GetString2(46104)
                                        AppState.LookupField4 = StringTable.GetString2(46098)
                                        AppState.LookupField5 = StringTable.GetString2(45960)
                                        AppState.LookupField6 = StringTable.GetString2(16802)


                                        FInputBox.ActionCode = ""
                                        If FInputBox.LookupItemCode(StringTable.GetString2(1580)) = "" Then
                                            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                                                AppState.CurrentCode = CStr(CodiceRif)
                                                FInputBox.ShowDialog(Me)
                                            End If
                                        End If
                                        FInputBox.Close()

                                        ' As in the other grids, the reopen follows the dialog,
                                        ' and the loop goes on with the work area open again.
                                        If Not BatchRunner.OpenReportTertiaryTable("", True) Then IsLoading = False : Exit Function

                                        TestoRif = AppState.CurrentCode
                                        DESCRITTUR.TextMatrix(c, 0) = AppState.CurrentCode
                                        DESCRITTUR.TextMatrix(c, 1) = AppState.CurrentDescription
                                        ApplyAliquota(r, c)
                                    Else
                                        ' Shipping rows are not added to any running total here.
                                        ' Their column 4 values are picked up by the shipping
                                        ' total at the end of the function.
                                        If Mid(TrovaCampo & Space(1), 1, 3) <> StringTable.GetString2(386244) Then
                                            Risposta = DESCRITTUR.TextMatrix(r, 5)
                                            If Mid(Risposta, 1, 4) = StringTable.GetString2(483160) Then
                                                DESCRITTUR.TextMatrix(r, 5) = StringTable.GetString2(480)
                                            End If
                                            TrovaCampo = Replace(TrovaCampo, StringTable.GetString2(1308), StringTable.GetString2(480))


                                            Dim FxCodPag As New VatRateForm
                                            FxCodPag.Visible = False
                                            FxCodPag.IsClosing = False
                                            FxCodPag.SelectedCode = Trim(TrovaCampo)
                                            FxCodPag.SelectedDescription = StringTable.GetString2(30560)
                                            FxCodPag.CurrentFilter = Trim(DocumentType)
                                            FxCodPag.PopulateForm()

                                            If FxCodPag.SelectedDescription = StringTable.GetString2(30560) Then FxCodPag.ShowDialog()

                                            Dim OOExit As String = FxCodPag.SelectedCode
                                            Dim ActRicord As String = FxCodPag.SelectedDescription
                                            FxCodPag.Close()


                                            If UCase(Mid(DESCRITTUR.TextMatrix(r, 3), 1, 1)) = StringTable.GetString2(46) Then
                                                MsgBox(StringTable.GetString2(488464) _
                                                   , MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                                DESCRITTUR.TextMatrix(r, 3) = StringTable.GetString2(480)
                                                DESCRITTUR.TextMatrix(r, 4) = StringTable.GetString2(480)
                                            End If

                                            If AppState.IsSecureMode And Mid(DocumentType & Space(3), 1, 3) <> StringTable.GetString2(332372) Then
                                                If Mid(OOExit, 1, 3) = StringTable.GetString2(488800) Then
                                                    MsgBox(StringTable.GetString2(488810) & OOExit & StringTable.GetString2(488892) _
                                                       , MsgBoxStyle.Information, StringTable.GetString2(1720))
                                                End If
                                            End If

                                            If Mid(OOExit, 1, 1) = StringTable.GetString2(46) Then
                                                MsgBox(StringTable.GetString2(488940) _
                                                   , MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                                OOExit = ""
                                                ActRicord = ""
                                            End If


                                            ' OOExit replaces whatever was typed, so after a
                                            ' dialog choice the cell shows the chosen code rather
                                            ' than the original entry.
                                            DESCRITTUR.TextMatrix(r, 3) = OOExit

                                            If Val(OOExit) = 0 Then

                                                DESCRITTUR.TextMatrix(r, 4) = Mid(ActRicord & Space(11), 1, 11).TrimEnd
                                            Else

                                                Dim CInOut As Decimal = CDec(Val(AmountFormatter.NormalizeDecimalText(DESCRITTUR.TextMatrix(r, 2))))
                                                Dim TotSpeseSpe As Decimal = CDec(Fix(Val(OOExit) * CDec(CInOut) * 10))
                                                TotSpeseSpe = TotSpeseSpe / 10

                                                Dim TotSpesD As Decimal = CDec(CDbl(Math.Round(TotSpeseSpe / 100, 3)))
                                                Dim TotSpesA As Decimal = AppHelpers.RoundAmount(TotSpesD)

                                                DESCRITTUR.TextMatrix(r, 4) = AmountFormatter.FormatDecimal(TotSpesA, 2)

                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                    ' The work area is closed even when no grid had focus.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                    ' This close runs once per guarded call, after whichever grid branch ran. The
                    ' refusal paths have already closed the work area themselves before leaving.
                    Apollo.ApolloAPI.sx_Close()
                End If
            End If


            ' These totals run on every call, even when the guard above was false. In that case
            ' nothing is validated, but the totals are still refreshed, and the function returns
            ' True.
            TotAddebiti = CDec(0)
            ' Goods total: columns 2 and 4 of every row, each rounded to 2 places, with the
            ' running sum rounded after each row. Non-numeric cells count as 0. Rows (100.00,
            ' 22.00) and (50.00, 11.00) give 183.00.
            For t As Integer = 0 To FlexFA.RowCount - 1
                TotImponibile = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(t, 2))), 2)
                TotIVA = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(t, 4))), 2)
                TotAddebiti = Math.Round(TotAddebiti + TotImponibile + TotIVA, 2)
            Next
            ' The total is placed between two fixed strings to form the button caption.
            btnTotaleDinamico.Text = StringTable.GetString2(672) & AmountFormatter.FormatDecimal(TotAddebiti, 2) & StringTable.GetString2(678)


            ' Customs totals: the column 4 sum goes into shipping row 0 column 2, and the button
            ' shows taxable plus column 4 together.
            TotIVASpedizione = CDec(0)
            TotImponibileSped = CDec(0)
            ' The customs loop reads every row, generated ones included, since no row is skipped
            ' here.
            For i = 0 To FlexFA_DOGANA.RowCount - 1
                TotImponibile = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA_DOGANA.TextMatrix(i, 2))), 2)
                TotIVA = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA_DOGANA.TextMatrix(i, 4))), 2)
                ' Both sums are rounded to two places after each row, in the same way as the goods
                ' total.
                TotIVASpedizione = Math.Round(TotIVASpedizione + TotIVA, 2)
                TotImponibileSped = Math.Round(TotImponibileSped + TotImponibile, 2)
            Next
            FlexFA_SPEDIZ.TextMatrix(0, 2) = AmountFormatter.FormatDecimal(TotIVASpedizione, 2)
            ' Example: customs rows with column 2 of 100.00 and 200.00 and column 4 of 5.00 and
            ' 10.00 give 300.00 plus 15.00. The button shows 315.00, and shipping row 0 column 2
            ' gets 15.00.
            btnTotDogana.Text = StringTable.GetString2(99642) & AmountFormatter.FormatDecimal(TotImponibileSped + TotIVASpedizione, 2) & StringTable.GetString2(270582)

            TotImponibileSped = CDec(0)
            TotIVASpedizione = CDec(0)
            ' If either of the first two shipping rows has no account, both rows are refilled from
            ' _customsCode and _shipmentCustomsCode. The account cells are written only when
            ' OpenReportTertiaryTable succeeds. Codes and descriptions in columns 3 and 4 are set in
            ' either case.
            If FlexFA_SPEDIZ.TextMatrix(0, 0).Trim = "" Or FlexFA_SPEDIZ.TextMatrix(1, 0).Trim = "" Then
                ' The work area is opened here on its own, apart from the guarded block, which has
                ' already closed its own. It is closed again right after the two FindRecord calls.
                If BatchRunner.OpenReportTertiaryTable("", True) Then
                    ' TestoRif, last used by the grid passes, is reused as the account for row 0,
                    ' and OOC starts with the same value before the lookup.
                    TestoRif = _customsCode
                    Dim OOC As String = TestoRif
                    Dim Rifer As String = ""
                    ' TestoRif and Rifer are written into the row after FindRecord returns.
                    RecordLookup.FindRecord(TestoRif, OOC, Rifer, True)
                    FlexFA_SPEDIZ.TextMatrix(0, 0) = TestoRif
                    FlexFA_SPEDIZ.TextMatrix(0, 1) = Rifer

                    ' Row 1 repeats the same lookup with the second customs code. OOC and Rifer
                    ' are reset first, so nothing from row 0 carries over.
                    TestoRif = _shipmentCustomsCode
                    OOC = TestoRif
                    Rifer = ""
                    RecordLookup.FindRecord(TestoRif, OOC, Rifer, True)
                    FlexFA_SPEDIZ.TextMatrix(1, 0) = TestoRif
                    FlexFA_SPEDIZ.TextMatrix(1, 1) = Rifer
                    Apollo.ApolloAPI.sx_Close()
                End If

                ' The two fixed codes are written to column 3 even when the work area failed to
                ' open, so rows 0 and 1 carry them whenever this block runs.
                FlexFA_SPEDIZ.TextMatrix(0, 3) = StringTable.GetString2(496468)
                FlexFA_SPEDIZ.TextMatrix(1, 3) = StringTable.GetString2(496478)

                ' Same silent lookup as in the grids, but without CurrentFilter. The description
                ' goes into column 4 only when the code was found, so a missing code leaves the
                ' cell as it was.
                Dim FxCodPag01 As New VatRateForm
                FxCodPag01.Visible = False
                FxCodPag01.IsClosing = False

                FxCodPag01.SelectedCode = StringTable.GetString2(496468)
                FxCodPag01.SelectedDescription = StringTable.GetString2(30560)
                FxCodPag01.PopulateForm()

                If FxCodPag01.SelectedDescription <> StringTable.GetString2(30560) Then FlexFA_SPEDIZ.TextMatrix(0, 4) = FxCodPag01.SelectedDescription

                FxCodPag01.Dispose()
                ' A fresh form is created for the second code rather than reusing the one just
                ' disposed.
                FxCodPag01 = New VatRateForm
                FxCodPag01.Visible = False
                FxCodPag01.IsClosing = False

                FxCodPag01.SelectedCode = StringTable.GetString2(496478)
                FxCodPag01.SelectedDescription = StringTable.GetString2(30560)
                FxCodPag01.PopulateForm()

                If FxCodPag01.SelectedDescription <> StringTable.GetString2(30560) Then FlexFA_SPEDIZ.TextMatrix(1, 4) = FxCodPag01.SelectedDescription
                FxCodPag01.Dispose()

            End If

            ' RefreshInstallments runs after rows 0 and 1 are filled but before
            ' txtTotaleSpedizione is recomputed below. Anything it reads from that box is
            ' therefore the value the box held before this step.
            Call RefreshInstallments()

            TotIVASpedizione = CDec(0)
            TotImponibileSped = CDec(0)
            ' The shipping total includes row 0 column 2, which holds the customs column 4 total
            ' set above. txtTotaleSpedizione therefore covers that amount plus the shipping rows.
            For i = 0 To FlexFA_SPEDIZ.RowCount - 1
                ' Row 0 column 2 was set from the customs column 4 total a few steps earlier, so
                ' that amount is counted here as part of the shipping taxable sum.
                TotImponibile = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA_SPEDIZ.TextMatrix(i, 2))), 2)
                TotIVA = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA_SPEDIZ.TextMatrix(i, 4))), 2)
                TotIVASpedizione = Math.Round(TotIVASpedizione + TotIVA, 2)
                TotImponibileSped = Math.Round(TotImponibileSped + TotImponibile, 2)
            Next


            ' Example: shipping row 0 with column 2 of 15.00, and row 1 with column 2 of 10.00 and
            ' column 4 of 2.20, give 25.00 plus 2.20, and the box shows 27.20.
            TotaleSpedizione = Math.Round(TotIVASpedizione + TotImponibileSped, 2)
            txtTotaleSpedizione.Text = AmountFormatter.FormatDecimal(TotaleSpedizione, 2)

            ' A nested call leaves IsLoading to the call that set it.
            If Not wasLoading Then IsLoading = False
            ' Every call that no refusal stopped reaches this line, including calls where the
            ' guard skipped all validation.
            ValidateEntries = True

        End Function


    End Class
End Namespace
