' Recalculates the invoice account grid FlexConti, keeps its percentage instalment rows up to
' date, and checks edits in the accrual grid FlexRatei. RecalculateGrid opens the tertiary report
' area through BatchRunner and walks the grid rows. It resolves codes through VatRateForm and
' AccountLookupForm and writes derived amounts into fixed columns. It then closes the area, sums
' rows 0 to 8 into three total labels, and calls ComputeWithholdingTotal and UpdateRateGrid. The
' method does nothing while IsLoading or IsAttachmentChanged is set, and it sets
' IsAttachmentChanged itself while it edits cells. The two FlexRatei handlers limit editing to
' columns 3 and 4 and normalise edited dates before refreshing the rate grid.
Imports System.Globalization
Imports Apollo
Imports UC_FLEXGRID
Imports QuickMastro
Imports Data
Imports SessionState
Imports App.VatDetails
Imports AccountLookup
Imports Dialogs
Imports Formatting
Imports AmountTools
Imports DatabaseAccess

Namespace InvoiceForms
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes code-driven cells from rigaIniziale onward only when elaboraCodici is True, the
    ''' form is visible and FlexConti has focus; the totals are refreshed in every case that passes
    ''' the flag check. Here column 0 holds the account, 1 a description, 2 the amount, 3 the code,
    ''' 4 a tax amount or date, and 7 a flag reset to "0".
    ''' </summary>
    Public Sub RecalculateGrid(Optional ByVal elaboraCodici As Boolean = False, Optional ByVal rigaIniziale As Integer = 0)

        ' These are filled only by the final loop over rows 0 to 8, after any code processing.
        Dim totimponibile As Decimal = 0
        Dim totimposta As Decimal = 0

        If IsLoading = False And IsAttachmentChanged = False Then

            Dim RowCleanStr As Decimal = 0
            Dim NuovoRowCleanStr As Decimal = 0

            ' If the area cannot be opened, no codes are processed, but the totals below are still
            ' recomputed.
            If BatchRunner.OpenReportTertiaryTable("", True) = True Then
                Dim nuo As Integer = 0
                Dim rigaCorrente As Integer
                Dim colonnaCorrente As Integer
                Dim Codice_ As String
                If Me.Visible = True Then
                    If Me.ActiveControl.Name = FlexConti.Name Then
                        ' This is set before any cell is written, so a call arriving meanwhile
                        ' returns without work; every exit path from the loop clears it again.
                        IsAttachmentChanged = True
                        rigaCorrente = FlexConti.CurrentCell.RowIndex
                        colonnaCorrente = FlexConti.CurrentCell.ColumnIndex
                        ' Rows with a blank column 0 are skipped; rigaIniziale lets the caller
                        ' skip the rows above it.
                        For ctr As Integer = rigaIniziale To FlexConti.RowCount - 1
                            If Trim(FlexConti.TextMatrix(ctr, 0)) <> "" Then
                                If elaboraCodici = True Then
                                    Dim colonnaCodice As Integer = 3
                                    Dim griglia As UC_DataGridView = FlexConti
                                    Codice_ = Trim(UCase(griglia.TextMatrix(ctr, colonnaCodice)))
                                    Dim CodiceRiferimento As String = ""
                                    ' A percentage code is "C" followed by a number in its next
                                    ' two characters: "C22" gives 22 and "C5" gives 5, while
                                    ' "C100" reads only "10". Such a code generates a second line
                                    ' in a target row.
                                    If Mid(Codice_ & Space(1), 1, 1) = "C" And (Val(Mid(Codice_ & Space(2), 2, 2)) > 0) Then
                                        Dim CodiceDaRic1 As String = Mid(Codice_ & Space(6), 2, 5).Trim  'Calculates reference code
                                        CodiceDaRic1 = Replace(CodiceDaRic1, ".", "") ' Remove Dot
                                        ' The hidden VatRateForm is primed with "D" as
                                        ' SelectedDescription; if PopulateForm leaves "D" in
                                        ' place, the search found nothing and the code is
                                        ' rejected.
                                        Dim c1 As New VatRateForm
                                        c1.Visible = False
                                        c1.IsClosing = False
                                        c1.SelectedCode = Trim(CodiceDaRic1)
                                        c1.SelectedDescription = "D"
                                        c1.CurrentFilter = Trim(DocumentTypeCode)
                                        c1.PopulateForm()   'ricerca
                                        If c1.SelectedDescription = "D" Then
                                            ' Every early exit selects and closes the tertiary
                                            ' area opened by OpenReportTertiaryTable. It also clears
                                            ' both state flags so later recalculations are not
                                            ' blocked.
                                            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            ApolloAPI.sx_Close()
                                            MsgBox("Il codice " & CodiceDaRic1 & " indicato non è valido, volevi indicare una percentuale?", MsgBoxStyle.Information)
                                            griglia.TextMatrix(ctr, 3) = ""
                                            IsAttachmentChanged = False
                                            IsLoading = False
                                            Exit Sub
                                        Else
                                            ' Only rows 0 to 7 may carry a percentage code,
                                            ' because row 8 is the fallback target row below.
                                            If ctr > 7 Then
                                                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                ApolloAPI.sx_Close()
                                                Dim Form27 As New MessageDialog
                                                Form27.lblTesto.Text = "Si può dividere una fattura in massimo 8 rate, non è possibile proseguire oltre"
                                                Form27.ShowDialog()
                                                griglia.TextMatrix((ctr - 1), 3) = ""
                                                IsAttachmentChanged = False
                                                IsLoading = False
                                                Exit Sub
                                            End If
                                            ' In secure mode a document whose type starts "C  "
                                            ' cannot take a percentage split.
                                            If (AppState.IsSecureMode = True And Mid(DocumentTypeCode & Space(3), 1, 3) = "C  ") Then
                                                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                ApolloAPI.sx_Close()
                                                Dim Form27 As New MessageDialog
                                                Form27.lblTesto.Text = "Non è possibile inserire una nota di credito con una fattura a rate, non è permesso inserire una nuova riga"
                                                Form27.ShowDialog()
                                                griglia.TextMatrix(ctr, 3) = ""
                                                IsAttachmentChanged = False
                                                IsLoading = False
                                                Exit Sub
                                            End If
                                            ' Either flag blocks the split and undoes the typed
                                            ' code.
                                            If (AppState.IsReportLocked = True Or AppState.IsConnected = True) Then
                                                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                ApolloAPI.sx_Close()
                                                Dim Form27 As New MessageDialog
                                                Form27.lblTesto.Text = "Non è possibile aggiungere i trasporti per i documenti non ancora riportati su conti di accompagnamento"
                                                Form27.ShowDialog()
                                                griglia.TextMatrix(ctr, 3) = ""
                                                IsAttachmentChanged = False
                                                IsLoading = False
                                                Exit Sub
                                            End If
                                        End If
                                        ' This picks the target row. When row 8 already holds an
                                        ' account, the count runs back from ctr: two percentage
                                        ' codes give 9 - 2 = 7. More than four codes (a target
                                        ' below 5) show a message and fall back to row 8. When row
                                        ' 8 is empty, row 8 is used and takes the description of
                                        ' row ctr.
                                        Dim GiacImponibile As Integer = 0
                                        If (Len(Trim(griglia.TextMatrix(8, 0))) > 0) Then
                                            ' Cerco il totale delle rate inserite senza considerare il numero massimo di rate inseribili
                                            Dim ContatoreRate As Integer = 0
                                            For r As Integer = ctr To 0 Step -1
                                                Dim Conto As String = Trim(UCase(griglia.TextMatrix(r, 3)))
                                                If (Mid(Conto & Space(1), 1, 1) = "C") And (Val(Mid(Conto & Space(2), 2, 2)) > 0) Then
                                                    ContatoreRate += 1
                                                End If
                                            Next
                                            GiacImponibile = 9 - ContatoreRate
                                            If (GiacImponibile < 5) Then
                                                MsgBox("Hai già inserito 4 rate non è possibile dividere la fattura in moltre rate", MsgBoxStyle.Information)
                                                GiacImponibile = 8
                                            Else
                                                CodiceRiferimento = Trim(griglia.TextMatrix(ctr, 0))
                                            End If
                                        Else
                                            GiacImponibile = 8
                                            griglia.TextMatrix(GiacImponibile, 1) = griglia.TextMatrix(ctr, 1)
                                        End If
                                        ' The source and target rows both get the same fixed date
                                        ' literal in column 4. The target is marked "D  " with
                                        ' "31" in column 2 until the amount computed below
                                        ' overwrites it.
                                        griglia.TextMatrix(ctr, 4) = "16/06/2017"
                                        griglia.TextMatrix(GiacImponibile, 4) = "16/06/2017"
                                        griglia.TextMatrix(GiacImponibile, 3) = "D  "
                                        griglia.TextMatrix(GiacImponibile, 2) = "31"
                                        griglia.TextMatrix(ctr, 7) = "0"
                                        griglia.TextMatrix(GiacImponibile, 7) = "0"
                                        Dim TotalePercIvato2 As Decimal = Math.Round(0D, 2)
                                        If (UCase(Mid(griglia.TextMatrix(ctr, 3), 1, 1)) = "D") Then
                                            MsgBox("Non è possibile riportare percentuali all'interno di righe contenenti una scadenza specifica, riportata solo la scadenza", MsgBoxStyle.Exclamation)
                                            FlexConti.TextMatrix(ctr, 3) = ""
                                            FlexConti.TextMatrix(ctr, 4) = ""
                                        End If
                                        ' The target amount is the percentage times the amount in
                                        ' column 2, rounded to three places and then passed
                                        ' through AppHelpers.RoundAmount. For "C20" on 150.00 this
                                        ' gives 20 / 100 * 150 = 30.000.
                                        If (UCase(Mid(griglia.TextMatrix(ctr, 3), 1, 1)) = "C") Then
                                            Dim ImportoDaCalcIva As Decimal = Val(Mid(griglia.TextMatrix(ctr, 3), 2, 2))
                                            Dim BaseImponibilPercentuale As Decimal = Val(AmountFormatter.NormalizeDecimalText(griglia.TextMatrix(ctr, 2)))
                                            Dim Calc As Decimal = CDbl(Math.Round(ImportoDaCalcIva / 100 * BaseImponibilPercentuale, 3))
                                            TotalePercIvato2 = AppHelpers.RoundAmount(Calc)
                                        End If

                                        ' When column 3 no longer starts with "C", the target row
                                        ' gets 0 formatted to two places.
                                        griglia.TextMatrix(GiacImponibile, 2) = AmountFormatter.FormatDecimal(TotalePercIvato2, 2)

                                        ' This is the starting code for the account lookup. It is
                                        ' the source row's account only when the target was
                                        ' counted back, DefaultVatDescription when DefaultVatRate
                                        ' is "C", and row 0's account when the result is blank.
                                        Dim ReturnValue As Object = CodiceRiferimento
                                        If DefaultVatRate = "C" Then ReturnValue = DefaultVatDescription

                                        If ReturnValue.Trim = "" Then ReturnValue = Trim(FlexConti.TextMatrix(0, 0))

                                        ' The tertiary area is closed while the lookup runs and
                                        ' reopened afterwards. If reopening fails, the method
                                        ' stops with IsAttachmentChanged cleared and the totals
                                        ' not recomputed.
                                        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        ApolloAPI.sx_Close()
                                        Dim Maschera1 As New AccountLookupForm
                                        ' The lookup exchanges data through AppState: CurrentCode
                                        ' goes in with CurrentDescription set to "D", and the
                                        ' eight LookupType letters are set before the form is
                                        ' used.
                                        AppState.CurrentCode = ReturnValue
                                        AppState.CurrentDescription = "D"
                                        AppState.LookupEnabled = True
                                        AppState.LookupType1 = "C"
                                        AppState.LookupType2 = "C"
                                        AppState.LookupType3 = "M"
                                        AppState.LookupType4 = "Q"
                                        AppState.LookupType5 = "H"
                                        AppState.LookupType6 = "R"
                                        AppState.LookupType7 = "O"
                                        AppState.LookupType8 = "P"
                                        Maschera1.ActionCode = ""
                                        ' The dialog opens only when LookupItemCode("0") returns
                                        ' an empty string and CurrentDescription is still "D";
                                        ' otherwise AppState already carries the result.
                                        If Maschera1.LookupItemCode("0") = "" Then
                                            If AppState.CurrentDescription = "D" Then
                                                AppState.CurrentCode = ReturnValue
                                                Maschera1.ShowDialog(Me)
                                            End If
                                        End If
                                        Maschera1.Close()
                                        Maschera1.Dispose()

                                        If Not BatchRunner.OpenReportTertiaryTable("", True) Then
                                            IsAttachmentChanged = False
                                            Exit Sub
                                        End If
                                        ' Whatever AppState holds after the lookup becomes the
                                        ' target row's account and description. RecalculateRow
                                        ' then receives the source and target rows as Short
                                        ' values.
                                        CodiceRiferimento = AppState.CurrentCode
                                        griglia.TextMatrix(GiacImponibile, 0) = AppState.CurrentCode
                                        griglia.TextMatrix(GiacImponibile, 1) = AppState.CurrentDescription
                                        griglia.TextMatrix(GiacImponibile, 7) = "0"
                                        RecalculateRow(CShort(ctr), CShort(GiacImponibile))
                                    Else
                                        ' A code that is not a percentage code is looked up unless
                                        ' it starts with "D  ". The VatRateForm dialog is shown
                                        ' only when the hidden search found no match.
                                        If Mid(Codice_ & Space(3), 1, 3) <> "D  " Then
                                            Dim CodTrasp As String = griglia.TextMatrix(ctr, 5)
                                            ' A column 5 value starting with "NOTA" is cleared
                                            ' before the new code is resolved.
                                            If Mid(CodTrasp, 1, 4) = "NOTA" Then
                                                griglia.TextMatrix(ctr, 5) = ""
                                            End If
                                            Codice_ = Replace(Codice_, ".", "") ' Remove Dot
                                            Dim Form11 As New VatRateForm
                                            Form11.Visible = False
                                            Form11.IsClosing = False
                                            Form11.SelectedCode = Trim(Codice_)
                                            Form11.SelectedDescription = "D"
                                            Form11.CurrentFilter = Trim(DocumentTypeCode)
                                            Form11.PopulateForm()   'ricerca
                                            If Form11.SelectedDescription = "D" Then
                                                Form11.ShowDialog()
                                            End If
                                            Dim Newcodice As String = Form11.SelectedCode
                                            Dim Newcodicere As String = Form11.SelectedDescription
                                            Form11.Close()
                                            ' In secure mode, with a document type other than "C
                                            ' ", a "CN " result only shows a warning; it is still
                                            ' written to column 3.
                                            If (AppState.IsSecureMode = True And Mid(DocumentTypeCode & Space(3), 1, 3) <> "C  ") Then
                                                If Mid(Newcodice, 1, 3) = "CN " Then
                                                    MsgBox("Fattura N." & Newcodice & " Questo documento non può essere inserito perchè è una nota di credito; non è possibile utilizzare una nota di credito con una fattura a rate", MsgBoxStyle.Information)
                                                End If
                                            End If
                                            ' A result starting with "D" is refused, and columns 3
                                            ' and 4 end up blank.
                                            If Mid(Newcodice, 1, 1) = "D" Then
                                                MsgBox("Non è possibile riportare percentuali all'interno di righe contenenti un numero documento, vuota il conto da storno al numero documento riportato.", MsgBoxStyle.Exclamation)
                                                Newcodice = ""
                                                Newcodicere = ""
                                            End If
                                            griglia.TextMatrix(ctr, 3) = Newcodice
                                            ' A non-numeric code puts the first 11 characters of
                                            ' its description in column 4. A numeric code is
                                            ' treated as a rate on column 2.
                                            If Val(Newcodice) = 0 Then
                                                griglia.TextMatrix(ctr, 4) = Mid(Newcodicere & Space(11), 1, 11).TrimEnd()
                                            Else
                                                ' Multiplying by 10 and applying Fix truncates to
                                                ' one decimal rather than rounding. For example,
                                                ' rate 22 on 10.37 gives 2281.4, which truncates to
                                                ' 2281, so 228.1, and /100 gives 2.281 before
                                                ' RoundAmount.
                                                Dim ImportoRata As Decimal = Val(AmountFormatter.NormalizeDecimalText(griglia.TextMatrix(ctr, 2)))
                                                Dim ImponibileNew As Decimal = Fix(Val(Newcodice) * ImportoRata * 10)
                                                ImponibileNew = ImponibileNew / 10
                                                Dim prcivato As Decimal = CDbl(Math.Round(ImponibileNew / 100, 3))
                                                Dim Prc = AppHelpers.RoundAmount(prcivato)

                                                griglia.TextMatrix(ctr, 4) = AmountFormatter.FormatDecimal(Prc, 2)

                                            End If
                                        End If
                                    End If
                                    griglia = Nothing
                                End If
                            End If
                        Next
                    End If
                End If
                ' This closes the area opened at the start, whether or not any rows were
                ' processed.
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ApolloAPI.sx_Close()
            End If
            ' The totals always cover rows 0 to 8, whatever rigaIniziale is, so the grid must have
            ' at least nine rows. Each cell is rounded to two places before it is added.
            For ctr As Integer = 0 To 8
                totimponibile = Math.Round(totimponibile + Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexConti.TextMatrix(ctr, 2))), 2), 2)
                totimposta = Math.Round(totimposta + (Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexConti.TextMatrix(ctr, 4))), 2)), 2)
            Next
            ' Totals are shown as currency in Italian culture; the third label is the sum of
            ' taxable amount and tax.
            lblTotImponibile.Text = totimponibile.ToString("c", New CultureInfo("it-IT"))
            lblTotImposta.Text = totimposta.ToString("c", New CultureInfo("it-IT"))
            lblTotProg.Text = Decimal.Add(totimponibile, totimposta).ToString("c", New CultureInfo("it-IT"))
            ' The labels are updated before withholding and the rate grid are recomputed; the
            ' guard flag is cleared only after both.
            ComputeWithholdingTotal()
            UpdateRateGrid()
            IsAttachmentChanged = False
        End If
    End Sub

    ''' <summary>
    ''' Cancels every FlexRatei edit except in columns 3 and 4 of rows whose column 0 starts with
    ''' "C". Other columns are refused silently, while columns 3 and 4 of other rows also show a
    ''' message. It does nothing while the grid is hidden.
    ''' </summary>
    Private Sub OnRateCellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexRatei.CellBeginEdit

        If FlexRatei.Visible = True Then
            With FlexRatei
                Dim riga As Integer = e.RowIndex
                Dim coll As Integer = e.ColumnIndex
                Dim ConPercent As String = .TextMatrix(riga, 0).Trim
                If (coll = 3) Or (coll = 4) Then
                    If (Mid(ConPercent & Space(1), 1, 1) = "C") Then
                    Else
                        e.Cancel = True
                        MsgBox("Per modificare inserire un conto a percentuale.", MsgBoxStyle.Information)
                    End If
                Else
                    e.Cancel = True
                End If
            End With
        End If


    End Sub

    ''' <summary>
    ''' After an edit in column 3 or 4 of FlexRatei, and only while chkRatei is checked, normalises
    ''' the typed date and refreshes the rate grid through UpdateRateGrid.
    ''' </summary>
    Private Sub OnRateDateCellChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexRatei.CellEndEdit

        If FlexRatei.Visible = True Then
            With FlexRatei
                Dim r As Integer = e.RowIndex
                Dim col As Integer = e.ColumnIndex
                If col = 3 Then
                    If chkRatei.Checked = True Then
                        Dim testoData As String = .TextMatrix(r, 3).Trim
                        ' A ten-character entry is kept as typed; any other length is passed
                        ' through LedgerDatabase.NormalizeDate and written back before it is
                        ' checked.
                        If testoData.Length <> 10 Then
                            testoData = LedgerDatabase.NormalizeDate(testoData)
                            .TextMatrix(r, 3) = testoData
                        End If
                        ' If the text still isn't a date, the cell receives AppState.CurrencyCode;
                        ' UpdateRateGrid runs either way.
                        If Not IsDate(testoData) Then
                            MsgBox("Il formato della data non è corretta, ripristinata la data originale.", MsgBoxStyle.Information)
                            .TextMatrix(r, 3) = AppState.CurrencyCode
                        End If
                        UpdateRateGrid()
                    End If
                End If
                If col = 4 Then
                    If chkRatei.Checked = True Then
                        Dim testoData As String = .TextMatrix(r, 4).Trim
                        If testoData.Length <> 10 Then
                            testoData = LedgerDatabase.NormalizeDate(testoData)
                            .TextMatrix(r, 4) = testoData
                        End If
                        ' The same check applies to column 4, but the fallback written here is
                        ' AppState.CurrencySymbol.
                        If Not IsDate(testoData) Then
                            MsgBox("Il formato della data non è corretta, ripristinata la data originale.", MsgBoxStyle.Information)
                            .TextMatrix(r, 4) = AppState.CurrencySymbol
                        End If
                        UpdateRateGrid()
                    End If
                End If
            End With
        End If

    End Sub


End Class
End Namespace
